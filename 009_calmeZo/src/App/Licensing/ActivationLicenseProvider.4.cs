/*
 * Enforces the time and usage limits of a license. A timer callback on TrialChecker counts elapsed
 * calendar days and one on UsageTracker counts ticks, and each saves the updated LicenseRecord
 * through SaveLicense while holding the shared SyncRoot lock. When a limit is passed,
 * Usage.ExpiredCount is raised once per instance, and once that count meets the evaluation or
 * non-evaluation rule the code raises an expiry message, releases the registered caller, disposes
 * its timer and, depending on settings, shows a templated notice and ends the process. Also holds
 * a license-attribute host, a minimal License type and an RSA subclass that loads its key
 * parameters from XML.
 */
using System;
using Calculation;

namespace App.Licensing
{
	internal partial class ActivationLicenseProvider : System.ComponentModel.LicenseProvider
	{
		private partial class TrialChecker
		{
			/// <summary>
			/// Takes an unused state object, matching the System.Threading.TimerCallback signature.
			/// </summary>
			internal void CheckTrial(Object sender)
			{
				lock (SyncRoot)
				{
					int daysUsed = state.DaysUsed;
					// The comparison is true whenever the whole-day gap since LastCheckDate is not
					// zero. For example, a last check three days ago gives a gap of 3, so days are
					// added and the record is saved; a check earlier today gives 0, so nothing is
					// written.
					if (daysUsed != state.DaysUsed + Math.Abs(DateTime.Now.Subtract(state.LastCheckDate).Days))
					{
						// Days are added only when the clock has moved forward. If the system date
						// was set back, DaysUsed keeps its value but LastCheckDate is still reset
						// below.
						if (DateTime.Now.CompareTo(state.LastCheckDate) > 0)
							state.DaysUsed += Math.Abs(DateTime.Now.Subtract(state.LastCheckDate).Days);

						// Stores midnight of today, so later gaps are counted in whole calendar
						// days.
						state.LastCheckDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
						ApplicationEvents.GetInstance().ReportTrialDays(state.DaysUsed);
						SaveLicense(ref state, licensedType, true, null);
					}

					if (state.DaysUsed > Settings.GracePeriodDays)
					{
						// countedOnce makes each instance add at most one expiry to the shared
						// counter, however many later ticks find the period passed.
						if (!countedOnce)
						{
							Usage.ExpiredCount++;
							countedOnce = true;
						}

						// An evaluation build ends only once ExpiredCount reaches ExpiredLimit, so
						// with a limit of 2 the second counted expiry triggers it. Any other build
						// ends on the first counted expiry.
						if ((Settings.IsEvaluation && (Usage.ExpiredLimit <= Usage.ExpiredCount)) || (!Settings.IsEvaluation && (Usage.ExpiredCount > 0)))
						{
							try
							{
								if (Settings != null && Settings.AllowOffline)
								{
									ApplicationEvents.GetInstance().Raise(MessageCode.OfflineLicenseExpired);
								}
								else
								{
									ApplicationEvents.GetInstance().Raise(MessageCode.LicenseExpired);
								}
								if (ApplicationEvents.GetInstance().GetCallerKind() == CallerKind.HDD)
								{
									ApplicationEvents.GetInstance().ReleaseHddCaller(ApplicationEvents.GetInstance().GetCaller());
								}
								if (ApplicationEvents.GetInstance().GetCallerKind() == CallerKind.ExternalAssembly)
								{
									ApplicationEvents.GetInstance().ReleaseExternalCaller(ApplicationEvents.GetInstance().GetCaller());
								}

								// Disposing the timer stops further CheckTrial calls after expiry
								// has been handled.
								ExpiryTimer.Dispose();

								if (Settings.AllowReports)
								{
									// Clamped at zero so the notice never shows a negative count.
									// For example, 35 days used with a 30-day period shows 0 left,
									// not -5.
									int remainingDays = Settings.GracePeriodDays - state.DaysUsed;
									if (remainingDays < 0)
										remainingDays = 0;

									// ProductEdition serves as a message template. Each token
									// constant is replaced with its number, so a template with the
									// used, total and left tokens becomes something like 35, 30
									// and 0.
									String message = Settings.ProductEdition;

									message = message.Replace(LicenseStorageSettings.DaysUsedToken, state.DaysUsed.ToString());
									message = message.Replace(LicenseStorageSettings.DaysTotalToken, Settings.GracePeriodDays.ToString());
									message = message.Replace(LicenseStorageSettings.DaysLeftToken, remainingDays.ToString());

									if (Settings.AllowPlugins)
									{
										if (EnableTimers)
											ExpiryNotifier.NotifyTimer = new System.Threading.Timer(new System.Threading.TimerCallback(new ExpiryNotifier().OnTimer), null, InitialDelay, 30000);
										try
										{
											// Passing false to EnableWindow for the main window
											// handle blocks input to the window while the notice
											// is up. A failure is ignored so the notice is still
											// shown.
											EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
										}
										catch
										{
											// don't care
										}
									}

									ShowMessage(message);
								}

								if (Settings.AllowPlugins)
								{
									try
									{
										// Ends the current process with exit code 1, so the return
										// below only runs if that call throws.
										TerminateProcess(GetCurrentProcess(), 1);
									}
									catch
									{
										// don't care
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

		/// <summary>
		/// Counts ticks of its own timer against SupportLevel, in the same way TrialChecker counts
		/// days against GracePeriodDays.
		/// </summary>
		private class UsageTracker
		{
			internal static UsageTracker Instance;

			internal System.Threading.Timer CheckTimer;
			LicenseSettings settings;
			LicenseRecord state;
			internal UsageCounters Usage;
			bool countedOnce;
			System.Type licensedType;
			byte[] keyBlob = new byte[0];
			byte[] ivBlob = new byte[0];

			/// <summary>
			/// Clears the static Instance as well, so a new tracker can be created afterwards.
			/// </summary>
			public void Release()
			{
				if (CheckTimer != null)
					CheckTimer.Dispose();
				Instance = null;
			}

			public UsageTracker(LicenseSettings licenseSettings, LicenseRecord record, System.Type type, byte[] key, byte[] iv)
			{
				settings = licenseSettings;
				state = record;
				licensedType = type;
				keyBlob = key;
				ivBlob = iv;
			}

			internal void OnTick(Object sender)
			{
				lock (SyncRoot)
				{
					// Each tick counts as one use, and the record is saved every time, not only
					// when a limit is reached.
					state.UsageCount++;

					ApplicationEvents.GetInstance().ReportUsageCount(state.UsageCount);

					SaveLicense(ref state, licensedType, true, null);

					// Expiry starts on the tick that makes UsageCount reach SupportLevel. For
					// example, with SupportLevel 10 the tenth tick triggers it.
					if (state.UsageCount >= settings.SupportLevel)
					{
						if (!countedOnce)
						{
							Usage.ExpiredCount++;
							countedOnce = true;
						}

						if ((settings.IsEvaluation && (Usage.ExpiredLimit <= Usage.ExpiredCount)) || (!settings.IsEvaluation && (Usage.ExpiredCount > 0)))
						{
							if (settings != null && settings.AllowOffline)
							{
								ApplicationEvents.GetInstance().Raise(MessageCode.OfflineLicenseExpired);
							}
							else
							{
								ApplicationEvents.GetInstance().Raise(MessageCode.LicenseExpired);
							}
							if (ApplicationEvents.GetInstance().GetCallerKind() == CallerKind.HDD)
							{
								ApplicationEvents.GetInstance().ReleaseHddCaller(ApplicationEvents.GetInstance().GetCaller());
							}

							if (ApplicationEvents.GetInstance().GetCallerKind() == CallerKind.ExternalAssembly)
							{
								ApplicationEvents.GetInstance().ReleaseExternalCaller(ApplicationEvents.GetInstance().GetCaller());
							}

							CheckTimer.Dispose();

							// Here ReferenceId acts as the message template, filled with the used,
							// total and remaining use counts.
							if (settings.IsNonCommercial)
							{
								int remainingUses = settings.SupportLevel - state.UsageCount;
								if (remainingUses < 0)
									remainingUses = 0;

								String message = settings.ReferenceId;

								message = message.Replace(LicenseStorageSettings.UsesUsedToken, state.UsageCount.ToString());
								message = message.Replace(LicenseStorageSettings.UsesTotalToken, settings.SupportLevel.ToString());
								message = message.Replace(LicenseStorageSettings.UsesLeftToken, remainingUses.ToString());

								if (settings.AllowPlugins)
								{
									if (EnableTimers)
										ExpiryNotifier.NotifyTimer = new System.Threading.Timer(new System.Threading.TimerCallback(new ExpiryNotifier().OnTimer), null, InitialDelay, 30000);
									try
									{
										EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
									}
									catch
									{
										// don't care
									}
								}

								ShowMessage(message);
							}

							if (settings.AllowPlugins)
							{
								try
								{
									TerminateProcess(GetCurrentProcess(), 1);
								}
								catch
								{
									// don't care
								}
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// The attribute makes LicenseManager use ActivationLicenseProvider for this class.
		/// </summary>
		[System.ComponentModel.LicenseProviderAttribute(typeof(ActivationLicenseProvider))]
		class LicenseAttributeHost
		{
			void ValidateLicense()
			{
				// LicenseManager.Validate throws a LicenseException when the provider grants no
				// valid license for the resolved type.
				System.ComponentModel.LicenseManager.Validate(System.Type.GetTypeFromHandle(TypeHandleResolver.ResolveTypeHandle(33554450)));
			}

			public LicenseAttributeHost()
			{
			}
		}

		/// <summary>
		/// A minimal License that only returns the key it was built with. Its Dispose has nothing
		/// to release.
		/// </summary>
		class LicenseRecord2 : System.ComponentModel.License
		{
			Object owner;
			String licenseKeyValue;

			public LicenseRecord2(Object licenseOwner, String licenseKey)
			{
				owner = licenseOwner;
				licenseKeyValue=licenseKey;
			}

			public override string LicenseKey
			{
				get { return licenseKeyValue; }
			}

			public override void Dispose()
			{
			}

		}

		internal partial class KeyMaterial :  System.Security.Cryptography.RSA
		{
			private const int ReadStateOne = 1;
			private const int ReadStateTwo = 2;
		 
			internal int KeySizeBytes;
			internal static byte[] SharedKeyBytes;

			internal BigNumber Modulus;
			internal BigNumber Exponent;
			internal BigNumber P;
			internal BigNumber Q;
			internal BigNumber DP;
			internal BigNumber DQ;
			internal BigNumber InverseQ;
			internal BigNumber D;

			public KeyMaterial()
			{
				// 256 bytes corresponds to a 2048-bit key. The other constructor turns bits into
				// bytes, so 1024 gives 128.
				KeySizeBytes = 256;
			}
	
			public KeyMaterial(int keySizeBits)
			{
				KeySizeBytes = keySizeBits / 8;
			}

			public override void FromXmlString(string xml)
			{
				// All parameters are cleared first, so values from an earlier load cannot survive
				// into a key that lacks them.
				Modulus = Exponent = P = Q = DP = DQ = InverseQ = D = null;

				System.IO.StringReader stringReader = new System.IO.StringReader(xml);
				System.Xml.XmlTextReader reader = new System.Xml.XmlTextReader(stringReader);
				// With no resolver set, no external entities or DTDs are fetched while parsing.
				reader.XmlResolver = null;
				System.Xml.XmlNodeType nodeType;

				while (true)
				{
					// MoveToContent skips whitespace, comments and processing instructions, and
					// returns None at the end of the input, which ends the loop.
					nodeType = reader.MoveToContent();

					switch (nodeType)
					{
						case System.Xml.XmlNodeType.None: return;
						case System.Xml.XmlNodeType.Element:
							{
								String elementName;

								elementName = reader.Name;

								// Each call checks the element against one parameter name and
								// stores the value when it matches. The first match goes straight
								// to the next node.
								if (TryReadParameter(reader, elementName, StringTable.GetString(852), ref Modulus))
									continue;
								if (TryReadParameter(reader, elementName, StringTable.GetString(856), ref Exponent))
									continue;
								if (TryReadParameter(reader, elementName, StringTable.GetString(860), ref P))
									continue;
								if (TryReadParameter(reader, elementName, StringTable.GetString(864), ref Q))
									continue;
								if (TryReadParameter(reader, elementName, StringTable.GetString(868), ref DP))
									continue;
								if (TryReadParameter(reader, elementName, StringTable.GetString(872), ref DQ))
									continue;
								if (TryReadParameter(reader, elementName, StringTable.GetString(876), ref InverseQ))
									continue;
								if (TryReadParameter(reader, elementName, StringTable.GetString(444), ref D))
									continue;

								// An element that matches no name has its text consumed. Reading
								// stops at its first child or end tag, so the loop then walks into
								// an unknown wrapper element.
								reader.ReadString();

								break;
							}
						case System.Xml.XmlNodeType.EndElement:
							{
								reader.ReadEndElement();
								break;
							}
						// Any other node type, such as top-level text, is treated as malformed
						// input.
						default: throw new System.ArgumentException();
					}
				}
			}
		}
	}
}
