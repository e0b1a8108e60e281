/*
 * Enforces a trial license that is bound to the host. One timer callback adds the whole days
 * passed to a stored day count and saves it. A second adds one to a launch count on every tick.
 * Once a count passes its configured limit, a shared usage counter decides whether the license is
 * marked expired. On expiry the licensed target is released, an optional message is shown with its
 * placeholders filled, and the process may be ended. Both callbacks hold the SyncRoot lock for
 * their whole run. The file also holds a type checked through LicenseManager, a minimal License
 * that returns a stored key, and an RSA subclass that reads its key parameters from XML.
 */
#pragma warning disable 824


namespace Licensing
{
	using CryptoGuard;
	using EmbeddedResources;
	using Metadata;
	using Tracing;
	using System;
	using System.IO;
	using System.Xml;
	using System.Threading;
	using System.Diagnostics;
	using System.ComponentModel;
	using System.Security.Cryptography;
	using System.Runtime.CompilerServices;

	internal partial class HardwareLicenseProvider : LicenseProvider
	{
		private partial class BackgroundValidator
		{
			/// <summary>
			/// Runs on each check-timer tick. It updates the day count first, so the expiry test
			/// further down always sees the current total.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnCheckTick(object e)
			{
				Monitor.Enter((object)SyncRoot);
				try
				{
					int @as = state.licenseVersion;
					// The two sides are equal only when zero whole days have passed. For example,
					// with a stored count of 5 and a last check three days ago, 5 != 8, so the
					// block runs.
					if (@as != state.licenseVersion + Math.Abs(DateTime.Now.Subtract(state.lastCheckDate).Days))
					{
						// If the clock has moved backwards, no days are added, but the check date
						// is still reset to today.
						if (DateTime.Now.CompareTo(state.lastCheckDate) > 0)
							state.licenseVersion += Math.Abs(DateTime.Now.Subtract(state.lastCheckDate).Days);
						// Truncating to midnight makes the next Subtract count whole days from the
						// start of today.
						DateTime by = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
						state.lastCheckDate = by;
						LicenseRuntime.GetInstance().SetDaysUsed(state.licenseVersion);
						SaveLicense(ref state, hostType, true, null);
					}
					if (state.licenseVersion > config.SettingNumber28)
					{
						// countIncremented limits the shared counter to one increment per
						// validator instance, however many ticks land past the limit.
						if (!countIncremented)
						{
							usage.CurrentCount++;
							countIncremented = true;
						}
						// With SettingFlag40 set, the license expires only once CurrentCount
						// reaches MaxCount (MaxCount 3 with count 2 does not expire). Without it,
						// any nonzero count expires it.
						if (config.SettingFlag40 && usage.MaxCount <= usage.CurrentCount || !config.SettingFlag40 && usage.CurrentCount > 0)
						{
							try
							{
								if (config != null && config.SettingFlag14)
									LicenseRuntime.GetInstance().SetStatus(LicenseStatus.CustomExpired);
								else
									LicenseRuntime.GetInstance().SetStatus(LicenseStatus.Expired);
								if (LicenseRuntime.GetInstance().GetAssemblySource() == AssemblySource.HDD)
									LicenseRuntime.GetInstance().ReleaseFromDisk(LicenseRuntime.GetInstance().GetLicenseTarget());
								if (LicenseRuntime.GetInstance().GetAssemblySource() == AssemblySource.ExternalAssembly)
									LicenseRuntime.GetInstance().ReleaseExternal(LicenseRuntime.GetInstance().GetLicenseTarget());
								// Disposing the timer stops any further ticks once the license has
								// expired.
								checkTimer.Dispose();
								if (config.SettingFlag45)
								{
									// Remaining days are clamped at zero. For example, a limit of
									// 30 with a count of 32 gives -2, which becomes 0.
									int @do = config.SettingNumber28 - state.licenseVersion;
									if (@do < 0)
										@do = 0;
									string @if = config.SettingText56;
									@if = @if.Replace(LicenseConstants.SettingKey15, state.licenseVersion.ToString());
									@if = @if.Replace(LicenseConstants.SettingKey18, config.SettingNumber28.ToString());
									@if = @if.Replace(LicenseConstants.SettingKey16, @do.ToString());
									// When the process is to be ended, the main window is disabled
									// before the message appears. If IsValid holds, an exit timer
									// is also started that repeats every 30000 ms.
									if (config.SettingFlag43)
									{
										if (IsValid)
											ClockWatchdog.exitTimer = new Timer(new ClockWatchdog().OnExitTimer, null, ValidationStatus, 30000);
										try
										{
											EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
										}
										catch
										{
										}
									}
									ShowMessage(@if);
								}
								if (config.SettingFlag43)
								{
									try
									{
										// Exit code 1. The empty catch blocks here and above
										// absorb failures, so a release or message error cannot
										// escape the tick, and the finally block still releases
										// the lock.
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
					Monitor.Exit((object)SyncRoot);
				}
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			static BackgroundValidator()
			{
				// Calls TraceHelper.TouchInitializer once, before the type is first used.
				TraceHelper.TouchInitializer();
			}
		}
		/// <summary>
		/// Tracks use by tick count rather than by days. It follows the same expiry path as
		/// BackgroundValidator.
		/// </summary>
		private class NagReminder
		{
			/// <summary>
			/// Static handle to the active reminder. Release sets it back to null.
			/// </summary>
			internal static NagReminder instance;
			[MethodImpl(MethodImplOptions.NoInlining)]
			public void Release()
			{
				// The timer is assigned from outside after construction, so it may still be null
				// here.
				if (reminderTimer != null)
					reminderTimer.Dispose();
				instance = null;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			public NagReminder(y e, x @as, Type by, byte[] @do, byte[] @if)
			{
				TraceHelper.TouchInitializer();
				keyBytes = new byte[0];
				ivBytes = new byte[0];
				settings = e;
				record = @as;
				hostType = by;
				keyBytes = @do;
				ivBytes = @if;
			}
			/// <summary>
			/// Every tick raises the count, publishes it and saves it before the limit is tested,
			/// so ticks that come before expiry are recorded too.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnReminderTick(object e)
			{
				Monitor.Enter((object)SyncRoot);
				try
				{
					record.deviceLimit++;
					LicenseRuntime.GetInstance().SetLaunchCount(record.deviceLimit);
					SaveLicense(ref record, hostType, true, null);
					// Uses >= where the day check uses >. With SettingNumber36 = 10, the tenth
					// tick reaches the limit.
					if (record.deviceLimit >= settings.SettingNumber36)
					{
						if (!graceCounted)
						{
							usageCounter.CurrentCount++;
							graceCounted = true;
						}
						if (settings.SettingFlag40 && usageCounter.MaxCount <= usageCounter.CurrentCount || !settings.SettingFlag40 && usageCounter.CurrentCount > 0)
						{
							if (settings != null && settings.SettingFlag14)
								LicenseRuntime.GetInstance().SetStatus(LicenseStatus.CustomExpired);
							else
								LicenseRuntime.GetInstance().SetStatus(LicenseStatus.Expired);
							if (LicenseRuntime.GetInstance().GetAssemblySource() == AssemblySource.HDD)
								LicenseRuntime.GetInstance().ReleaseFromDisk(LicenseRuntime.GetInstance().GetLicenseTarget());
							if (LicenseRuntime.GetInstance().GetAssemblySource() == AssemblySource.ExternalAssembly)
								LicenseRuntime.GetInstance().ReleaseExternal(LicenseRuntime.GetInstance().GetLicenseTarget());
							reminderTimer.Dispose();
							if (settings.SettingFlag50)
							{
								// Remaining uses are clamped at zero, in the same way as the day
								// check.
								int @as = settings.SettingNumber36 - record.deviceLimit;
								if (@as < 0)
									@as = 0;
								string by = settings.SettingText61;
								by = by.Replace(LicenseConstants.SettingKey25, record.deviceLimit.ToString());
								by = by.Replace(LicenseConstants.SettingKey26, settings.SettingNumber36.ToString());
								by = by.Replace(LicenseConstants.SettingKey17, @as.ToString());
								if (settings.SettingFlag43)
								{
									if (IsValid)
										ClockWatchdog.exitTimer = new Timer(new ClockWatchdog().OnExitTimer, null, ValidationStatus, 30000);
									try
									{
										EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
									}
									catch
									{
									}
								}
								ShowMessage(by);
							}
							if (settings.SettingFlag43)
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
					Monitor.Exit((object)SyncRoot);
				}
			}
			internal Timer reminderTimer;
			private y settings;
			private x record;
			/// <summary>
			/// Counter shared with other validators. It is assigned from outside this class.
			/// </summary>
			internal UsageCounter usageCounter;
			/// <summary>
			/// Ensures this instance adds to usageCounter at most once.
			/// </summary>
			private bool graceCounted;
			private Type hostType;
			private byte[] keyBytes;
			private byte[] ivBytes;
			[MethodImpl(MethodImplOptions.NoInlining)]
			static NagReminder()
			{
				TraceHelper.TouchInitializer();
			}
		}
		/// <summary>
		/// The attribute makes LicenseManager route validation of this type to
		/// HardwareLicenseProvider.
		/// </summary>
		[LicenseProvider(typeof(HardwareLicenseProvider))]
		private class LicenseValidator
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			private void ValidateLicense()
			{
				// Validates a type that MetadataResolver resolves from a metadata token.
				LicenseManager.Validate(Type.GetTypeFromHandle(MetadataResolver.GetTypeHandle(33554457)));
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseValidator()
			{
				TraceHelper.TouchInitializer();
			}
		}
		/// <summary>
		/// Plain License that returns the key supplied at construction. Dispose releases nothing.
		/// </summary>
		private class RuntimeLicense : License
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public RuntimeLicense(object e, string @as)
			{
				TraceHelper.TouchInitializer();
				owner = e;
				licenseKey = @as;
			}
			public override string LicenseKey
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				get
				{
					return licenseKey;
				}
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			public override void Dispose()
			{
			}
			private object owner;
			private string licenseKey;
		}
		internal partial class LicenseKeyCollection : RSA
		{
			private const int PublicKeyFlag = 1;
			private const int PrivateKeyFlag = 2;
			internal static byte[] SchemaBytes;
			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseKeyCollection()
			{
				TraceHelper.TouchInitializer();
				// KeySize is held in bytes, so 256 here equals a 2048-bit key.
				KeySize = 256;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseKeyCollection(int e)
			{
				TraceHelper.TouchInitializer();
				// Converts bits to bytes, for example 2048 / 8 = 256.
				KeySize = e / 8;
			}
			/// <summary>
			/// Clears all eight key parameters and then fills those whose element names match. Any
			/// parameter missing from the XML stays null.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			public override void FromXmlString(string e)
			{
				StringReader @as = new StringReader(e);
				XmlTextReader by = new XmlTextReader(@as);
				by.DtdProcessing = DtdProcessing.Prohibit;
				FibonacciSequence cleared = null;
				InverseQ = null;
				Modulus = Exponent = D = P = Q = DP = DQ = cleared;
				while (true)
				{
					// MoveToContent skips whitespace, comments and processing instructions. It
					// returns None at the end of the input, which ends the loop.
					XmlNodeType @do = by.MoveToContent();
					switch (@do)
					{
						case XmlNodeType.None:
							return;
						case XmlNodeType.Element:
						{
							string @if = by.Name;
							// The && chain stops at the first name that matches. An element
							// matching none of the eight names has its text read and thrown away.
							if (!ReadKeyParameter(by, @if, ResourceStringLoader.DecryptString(844), ref Modulus) && !ReadKeyParameter(by, @if, ResourceStringLoader.DecryptString(848), ref Exponent) && !ReadKeyParameter(by, @if, ResourceStringLoader.DecryptString(852), ref D) && !ReadKeyParameter(by, @if, ResourceStringLoader.DecryptString(856), ref P) && !ReadKeyParameter(by, @if, ResourceStringLoader.DecryptString(860), ref Q) && !ReadKeyParameter(by, @if, ResourceStringLoader.DecryptString(864), ref DP) && !ReadKeyParameter(by, @if, ResourceStringLoader.DecryptString(868), ref DQ) && !ReadKeyParameter(by, @if, ResourceStringLoader.DecryptString(436), ref InverseQ))
								by.ReadString();
							break;
						}
						case XmlNodeType.EndElement:
							by.ReadEndElement();
							break;
						default:
							// Any other content node, such as text outside an element, is
							// rejected.
							throw new ArgumentException();
					}
				}
			}
			internal int KeySize;
			/// <summary>
			/// The RSA parameters are kept as FibonacciSequence values, each null until
			/// FromXmlString reads it.
			/// </summary>
			internal FibonacciSequence Modulus;
			internal FibonacciSequence Exponent;
			internal FibonacciSequence D;
			internal FibonacciSequence P;
			internal FibonacciSequence Q;
			internal FibonacciSequence DP;
			internal FibonacciSequence DQ;
			internal FibonacciSequence InverseQ;
		}
	}
}
#pragma warning restore 824
