/*
 * Runs two timer-driven trial checks and defines small helper types for licensing.
 * ActivationWatcher.OnTimerTick adds whole elapsed days to a counter in the shared state.
 * UsageTracker.OnUsageTick adds one per tick instead. Both callbacks hold the gq lock while they
 * update the state and save it through kd. Once a limit is passed and the attempt rule allows it,
 * each one reports the outcome to the runtime context, stops its timer, may show a filled-in
 * message and may disable the main window and end the process. The remaining types are a
 * component-model validation entry, a License that holds a key string, and an RSA subclass that
 * loads key fields from XML.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;

namespace Licensing
{
	internal partial class ActivationLicenseProvider : LicenseProvider
	{
		private partial class ActivationWatcher
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnTimerTick(object timerState)
			{
				bool flag = false;
				// The same lock object is taken in UsageTracker.OnUsageTick, so the two callbacks
				// never update the shared state or call kd at the same time.
				object obj = ActivationLicenseProvider.gq;
				int num;
				try
				{
					Monitor.Enter(obj, ref flag);
					num = this.state.EditionLevel;
					// Because num equals EditionLevel, this is true only when the whole-day
					// distance from RenewalDate is nonzero. TimeSpan.Days truncates toward zero,
					// so a gap of 23 hours does not count.
					if (num != this.state.EditionLevel + Math.Abs(DateTime.Now.Subtract(this.state.RenewalDate).Days))
					{
						DateTime now = DateTime.Now;
						// The counter grows only when now is later than RenewalDate. If the clock
						// is at least a day behind RenewalDate, the date is still reset below but
						// nothing is added. For example, with RenewalDate three days ago at
						// midnight and the time now 10:00, Days is 3 and EditionLevel rises by 3.
						if (now.CompareTo(this.state.RenewalDate) > 0)
						{
							this.state.EditionLevel += Math.Abs(DateTime.Now.Subtract(this.state.RenewalDate).Days);
						}
						DateTime now2 = DateTime.Now;
						// This builds midnight of the current local day, so the next tick measures
						// whole days from today.
						this.state.RenewalDate = new DateTime(now2.Year, DateTime.Now.Month, DateTime.Now.Day);
						LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().MHCPOAMCIFFCNCIIMAGEILGBLCAJMKLGGNJM(this.state.EditionLevel);
						// Saves the updated state right after the day count changes, while the
						// lock is still held.
						ActivationLicenseProvider.kd(ref this.state, this.hostType, true, null);
					}
					if (this.state.EditionLevel > this.config.TrialDays)
					{
						// attemptCounted ensures this watcher adds to AttemptCount at most once,
						// however many later ticks find the limit passed.
						if (!this.attemptCounted)
						{
							this.counters.AttemptCount++;
							this.attemptCounted = true;
						}
						// With ShowLicenseInfo set, expiry handling waits until AttemptCount
						// reaches MaxAttempts. Without it, any counted attempt is enough.
						if ((this.config.ShowLicenseInfo && this.counters.MaxAttempts <= this.counters.AttemptCount) || (!this.config.ShowLicenseInfo && this.counters.AttemptCount > 0))
						{
							try
							{
								if (this.config != null && this.config.AllowCopyProtection)
								{
									LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(LicenseHost.MessageKind.LicenseExpiredProtected);
								}
								else
								{
									LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(LicenseHost.MessageKind.LicenseExpired);
								}
								if (LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == LicenseHost.ValidationResult.HDD)
								{
									LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO());
								}
								if (LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == LicenseHost.ValidationResult.ExternalAssembly)
								{
									LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO());
								}
								// Disposing the timer stops further ticks, so the expiry path
								// below runs at most once for this timer.
								this.ReminderTimer.Dispose();
								if (this.config.EnableCrashReport)
								{
									// Remaining days are clamped at zero. With TrialDays 30 and
									// EditionLevel 33 the result is -3, which becomes 0.
									int num2 = this.config.TrialDays - this.state.EditionLevel;
									if (num2 < 0)
									{
										num2 = 0;
									}
									string text = this.config.PrimaryMessage;
									// The placeholders in the message template are replaced with
									// the days used, the trial length and the days left.
									text = text.Replace(ActivationLicenseProvider.LicenseFieldNames.SpareKey14, this.state.EditionLevel.ToString());
									text = text.Replace(ActivationLicenseProvider.LicenseFieldNames.SpareKey17, this.config.TrialDays.ToString());
									text = text.Replace(ActivationLicenseProvider.LicenseFieldNames.SpareKey15, num2.ToString());
									if (this.config.AllowSkipUpdate)
									{
										if (ActivationLicenseProvider.timerEnabled)
										{
											// This starts before ShowMessage is called. It first
											// fires after timerDelay and then every 30000 ms,
											// calling OnExpire.
											ActivationLicenseProvider.ReminderCallbackHolder.ExitTimer = new Timer(new TimerCallback(new ActivationLicenseProvider.ReminderCallbackHolder().OnExpire), null, ActivationLicenseProvider.timerDelay, 30000);
										}
										try
										{
											// Disabling the main window can fail, for example when
											// the process has no window. The failure is ignored so
											// the message is still shown.
											ActivationLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
										}
										catch
										{
										}
									}
									ActivationLicenseProvider.ShowMessage(text);
								}
								if (this.config.AllowSkipUpdate)
								{
									try
									{
										// Ends the process with exit code 1. Any exception from
										// this call is discarded.
										ActivationLicenseProvider.TerminateProcess(ActivationLicenseProvider.GetCurrentProcess(), 1);
									}
									catch
									{
									}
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
					if (flag)
					{
						Monitor.Exit(obj);
					}
				}
			}
		}

		/// <summary>
		/// Counts ticks in the state's DeviceLimit field and applies the same expiry handling as
		/// ActivationWatcher once the count reaches TimeoutSeconds.
		/// </summary>
		private class UsageTracker
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ResetInstance()
			{
				// checkTimer may never have been assigned, hence the null check before disposing
				// it.
				if (this.checkTimer != null)
				{
					this.checkTimer.Dispose();
				}
				// Clearing the static Instance lets a new tracker be created and stored later.
				ActivationLicenseProvider.UsageTracker.Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public UsageTracker(ActivationLicenseProvider.LicenseData2 config, ActivationLicenseProvider.LicenseData state, Type hostType, byte[] licenseBlob, byte[] keyBlob)
			{
				this.licenseBlob = new byte[0];
				this.keyBlob = new byte[0];
				this.config = config;
				this.state = state;
				this.hostType = hostType;
				// The arguments replace the empty arrays set above, so a null argument leaves the
				// field null.
				this.licenseBlob = licenseBlob;
				this.keyBlob = keyBlob;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnUsageTick(object timerState)
			{
				bool flag = false;
				object obj = ActivationLicenseProvider.gq;
				try
				{
					Monitor.Enter(obj, ref flag);
					// Each tick adds one, reports the new value and saves the state before the
					// limit is checked.
					this.state.DeviceLimit++;
					LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().JCAGPLFGKDPLCGIHGMAPBFJFLCNHJLHLNEFG(this.state.DeviceLimit);
					ActivationLicenseProvider.kd(ref this.state, this.hostType, true, null);
					// The limit is reached on the tick where the count equals TimeoutSeconds. With
					// TimeoutSeconds at 60, the 60th tick triggers it.
					if (this.state.DeviceLimit >= this.config.TimeoutSeconds)
					{
						// hasCountedUsage limits this tracker to one increment of AttemptCount.
						if (!this.hasCountedUsage)
						{
							this.counters.AttemptCount++;
							this.hasCountedUsage = true;
						}
						if ((this.config.ShowLicenseInfo && this.counters.MaxAttempts <= this.counters.AttemptCount) || (!this.config.ShowLicenseInfo && this.counters.AttemptCount > 0))
						{
							if (this.config != null && this.config.AllowCopyProtection)
							{
								LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(LicenseHost.MessageKind.LicenseExpiredProtected);
							}
							else
							{
								LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(LicenseHost.MessageKind.LicenseExpired);
							}
							if (LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == LicenseHost.ValidationResult.HDD)
							{
								LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO());
							}
							if (LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == LicenseHost.ValidationResult.ExternalAssembly)
							{
								LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO());
							}
							// Stops later usage ticks before the message is shown and the process
							// may be ended.
							this.checkTimer.Dispose();
							if (this.config.EnableNotifications)
							{
								// Remaining ticks are clamped at zero, in the same way as the day
								// count in ActivationWatcher.
								int num = this.config.TimeoutSeconds - this.state.DeviceLimit;
								if (num < 0)
								{
									num = 0;
								}
								// The template comes from PurchaseUrl, and its placeholders are
								// filled with the ticks used, the limit and the ticks left.
								string text = this.config.PurchaseUrl;
								text = text.Replace(ActivationLicenseProvider.LicenseFieldNames.SpareKey24, this.state.DeviceLimit.ToString());
								text = text.Replace(ActivationLicenseProvider.LicenseFieldNames.SpareKey25, this.config.TimeoutSeconds.ToString());
								text = text.Replace(ActivationLicenseProvider.LicenseFieldNames.SpareKey16, num.ToString());
								if (this.config.AllowSkipUpdate)
								{
									if (ActivationLicenseProvider.timerEnabled)
									{
										ActivationLicenseProvider.ReminderCallbackHolder.ExitTimer = new Timer(new TimerCallback(new ActivationLicenseProvider.ReminderCallbackHolder().OnExpire), null, ActivationLicenseProvider.timerDelay, 30000);
									}
									try
									{
										ActivationLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
									}
									catch
									{
									}
								}
								ActivationLicenseProvider.ShowMessage(text);
							}
							if (this.config.AllowSkipUpdate)
							{
								try
								{
									// As in the day-based path, the process ends with exit code 1
									// when AllowSkipUpdate is set, and errors are discarded.
									ActivationLicenseProvider.TerminateProcess(ActivationLicenseProvider.GetCurrentProcess(), 1);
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
					if (flag)
					{
						Monitor.Exit(obj);
					}
				}
			}

			internal static ActivationLicenseProvider.UsageTracker Instance;

			internal Timer checkTimer;

			private ActivationLicenseProvider.LicenseData2 config;

			private ActivationLicenseProvider.LicenseData state;

			internal ActivationLicenseProvider.RetryCounter counters;

			private bool hasCountedUsage;

			private Type hostType;

			private byte[] licenseBlob;

			private byte[] keyBlob;
		}

		/// <summary>
		/// The attribute names ActivationLicenseProvider as the provider that LicenseManager uses
		/// for this class.
		/// </summary>
		[LicenseProvider(typeof(ActivationLicenseProvider))]
		private class LicenseManagerValidator
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			private void ValidateLicense()
			{
				// Validation is requested for ActivationLicenseProvider itself, not for this
				// class. LicenseManager.Validate throws LicenseException when no valid license is
				// granted.
				LicenseManager.Validate(typeof(ActivationLicenseProvider));
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseManagerValidator()
			{
			}
		}

		/// <summary>
		/// A License that carries the owner object and a key string, and returns the key unchanged.
		/// </summary>
		private class ProductLicense : License
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public ProductLicense(object owner, string licenseKey)
			{
				this.owner = owner;
				this.licenseKey = licenseKey;
			}

			public override string LicenseKey
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				get
				{
					return this.licenseKey;
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public override void Dispose()
			{
			}

			private object owner;

			private string licenseKey;
		}

		internal partial class LicenseVerifier : RSA
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseVerifier()
			{
				// The parameterless constructor stores 256 directly.
				this.KeySize = 256;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseVerifier(int keySizeInBits)
			{
				// The argument is divided by 8 before it is stored, so 2048 becomes 256.
				this.KeySize = keySizeInBits / 8;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public override void FromXmlString(string xmlString)
			{
				StringReader stringReader = new StringReader(xmlString);
				XmlTextReader xmlTextReader = new XmlTextReader(stringReader);
				// A null resolver means the reader does not fetch external entities or DTDs while
				// it parses the key XML.
				xmlTextReader.XmlResolver = null;
				// All parameter fields are cleared first, so a value left over from an earlier
				// load cannot survive when the new XML lacks that element.
				this.D = (this.InverseQ = (this.DQ = (this.DP = (this.Q = (this.P = (this.Exponent = (this.Modulus = null)))))));
				while (true)
				{
					XmlNodeType xmlNodeType = xmlTextReader.MoveToContent();
					XmlNodeType xmlNodeType2 = xmlNodeType;
					// MoveToContent returns None at the end of input, which ends the loop.
					if (xmlNodeType2 == XmlNodeType.None)
					{
						break;
					}
					if (xmlNodeType2 != XmlNodeType.Element)
					{
						if (xmlNodeType2 != XmlNodeType.EndElement)
						{
							// Any content other than an element or an end element is rejected with
							// an ArgumentException.
							throw new ArgumentException();
						}
						xmlTextReader.ReadEndElement();
					}
					else
					{
						string name = xmlTextReader.Name;
						// Each field reader is tried in turn, and the chain stops at the first one
						// that returns true. When none does, ReadString reads past the text of the
						// element.
						if (!this.MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, name, c.StringTable.ep(1720), ref this.Modulus) && !this.MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, name, c.StringTable.ep(1724), ref this.Exponent) && !this.MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, name, c.StringTable.ep(1728), ref this.P) && !this.MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, name, c.StringTable.ep(1732), ref this.Q) && !this.MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, name, c.StringTable.ep(1736), ref this.DP) && !this.MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, name, c.StringTable.ep(1740), ref this.DQ) && !this.MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, name, c.StringTable.ep(1744), ref this.InverseQ) && !this.MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, name, c.StringTable.ep(1312), ref this.D))
						{
							xmlTextReader.ReadString();
						}
					}
				}
			}

			private const int BlockTypeOne = 1;

			private const int BlockTypeTwo = 2;

			/// <summary>
			/// A static buffer shared by every LicenseVerifier instance.
			/// </summary>
			internal static byte[] KeyBuffer;

			internal int KeySize;

			internal ActivationLicenseProvider.RsaParameterField Modulus;

			internal ActivationLicenseProvider.RsaParameterField Exponent;

			internal ActivationLicenseProvider.RsaParameterField P;

			internal ActivationLicenseProvider.RsaParameterField Q;

			internal ActivationLicenseProvider.RsaParameterField DP;

			internal ActivationLicenseProvider.RsaParameterField DQ;

			internal ActivationLicenseProvider.RsaParameterField InverseQ;

			internal ActivationLicenseProvider.RsaParameterField D;
		}
	}
}
