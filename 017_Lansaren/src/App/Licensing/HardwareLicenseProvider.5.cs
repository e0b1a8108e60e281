/*
 * Nested helpers for a hardware-bound license provider. A validator type asks LicenseManager to
 * validate a resolved type, and a License subclass only holds an owner and a key. Two lock-guarded
 * checks each advance a persisted counter (elapsed days, or calls). Past a limit, and when the
 * attempt counters allow, they raise a notification, dispose their own timer, may show a message
 * with placeholders filled in and disable the main window, and may end the process. An RSA
 * subclass clears its key parts and refills them from an XML string.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;

namespace App.Licensing
{
	internal partial class HardwareLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// The attribute makes LicenseManager use HardwareLicenseProvider when validating this
		/// class.
		/// </summary>
		[LicenseProvider(typeof(HardwareLicenseProvider))]
		private class LicenseValidator
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			private void ValidateLicense()
			{
				// LicenseManager.Validate throws a LicenseException when no valid license can be
				// granted for the resolved type, so a normal return means validation passed.
				LicenseManager.Validate(Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554483)));
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseValidator()
			{
				d.Bootstrapper.SLV0fFIsptsZtjvFft17();
			}
		}

		private class PendingLicense : License
		{
			private object owner;

			private string key;

			public override string LicenseKey
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				get
				{
					// Returns the key exactly as given to the constructor, with no check or
					// formatting.
					return key;
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public PendingLicense(object owner, string key)
			{
				d.Bootstrapper.SLV0fFIsptsZtjvFft17();
				this.owner = owner;
				this.key = key;
			}

			/// <summary>
			/// Dispose is empty because this license owns nothing that needs releasing.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			public override void Dispose()
			{
			}
		}

		private partial class DeferredReminder
		{
			/// <summary>
			/// The unused object parameter matches the TimerCallback signature; all work runs under
			/// SyncRoot, so the reads and writes of the shared record cannot interleave with other
			/// callers that take the same lock.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CheckExpiry(object e)
			{
				lock (SyncRoot)
				{
					int num = State.RecordFormat;
					// The two sides differ exactly when the absolute day difference is nonzero,
					// for example CheckedDate three days ago with RecordFormat 5 gives 5 against
					// 8, so the record is updated.
					if (num != State.RecordFormat + Math.Abs(System.DateTime.Now.Subtract(State.CheckedDate).Days))
					{
						// Days are added only when the clock is ahead of CheckedDate; after the
						// clock is set back the counter stays the same, but the date below is
						// still reset.
						if (System.DateTime.Now.CompareTo(State.CheckedDate) > 0)
						{
							State.RecordFormat += Math.Abs(System.DateTime.Now.Subtract(State.CheckedDate).Days);
						}
						// Truncating to midnight makes the next comparison count whole calendar
						// days from the start of today.
						System.DateTime today = new System.DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day);
						State.CheckedDate = today;
						Licensing.LicenseGuard.GetState().MHCPOAMCIFFCNCIIMAGEILGBLCAJMKLGGNJM(State.RecordFormat);
						// The updated record is saved before the limit test, so the new count
						// persists even when no action follows.
						SaveLicenseState(ref State, ReminderType, true, null);
					}
					if (State.RecordFormat > Status.GracePeriodDays2)
					{
						// Reported keeps AttemptCount from rising more than once for this object,
						// however often the check fires past the limit.
						if (!Reported)
						{
							Counters.AttemptCount++;
							Reported = true;
						}
						// With auto update enabled, action waits until FailureCount is at most
						// AttemptCount; without it, any recorded attempt is enough.
						if ((Status.AllowAutoUpdate && Counters.FailureCount <= Counters.AttemptCount) || (!Status.AllowAutoUpdate && Counters.AttemptCount > 0))
						{
							try
							{
								if (Status != null && Status.AllowScreenshots)
								{
									Licensing.LicenseGuard.GetState().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(Licensing.NotificationKind.ExpiredQuiet);
								}
								else
								{
									Licensing.LicenseGuard.GetState().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(Licensing.NotificationKind.Expired);
								}
								if (Licensing.LicenseGuard.GetState().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == Licensing.StorageLocation.Local)
								{
									Licensing.LicenseGuard.GetState().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(Licensing.LicenseGuard.GetState().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO());
								}
								if (Licensing.LicenseGuard.GetState().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == Licensing.StorageLocation.ExternalAssembly)
								{
									Licensing.LicenseGuard.GetState().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(Licensing.LicenseGuard.GetState().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO());
								}
								// Disposing the timer stops further scheduled runs of this check
								// once the limit handling starts.
								ExpiryTimer.Dispose();
								if (Status.AllowConcurrentUse)
								{
									// Remaining days are clamped at zero, for example a limit of
									// 30 with 33 counted gives -3, shown as 0.
									int num2 = Status.GracePeriodDays2 - State.RecordFormat;
									if (num2 < 0)
									{
										num2 = 0;
									}
									string text = Status.HardwareId;
									// The three placeholder keys in the message template are
									// replaced with the count, the limit and the remaining days.
									text = text.Replace(StoredKeyNames.FieldKey15, State.RecordFormat.ToString());
									text = text.Replace(StoredKeyNames.FieldKey18, Status.GracePeriodDays2.ToString());
									text = text.Replace(StoredKeyNames.FieldKey16, num2.ToString());
									if (Status.AllowLogging)
									{
										if (ValidationEnabled)
										{
											// The new timer first fires after StatusCode
											// milliseconds and then every 30 seconds.
											ClockGuard.ExpiryTimer = new System.Threading.Timer(new TimerCallback(new ClockGuard().Close2), null, StatusCode, 30000);
										}
										try
										{
											// Passing false to EnableWindow blocks input to the
											// main window; any failure is ignored so the message
											// is still shown.
											EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
										}
										catch
										{
										}
									}
									ShowMessage(text);
								}
								if (Status.AllowLogging)
								{
									try
									{
										// Exit code 1; the return skips everything else even if
										// termination fails.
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
			static DeferredReminder()
			{
				d.Bootstrapper.SLV0fFIsptsZtjvFft17();
			}
		}

		private class UsageChecker
		{
			/// <summary>
			/// Set and cleared elsewhere; ReleaseInstance resets it to null after stopping the
			/// timer.
			/// </summary>
			internal static UsageChecker Instance;

			internal System.Threading.Timer UsageTimer;

			private LicenseData options;

			private LicenseRecord state;

			internal AttemptCounters Counters;

			/// <summary>
			/// Set after the first count, so AttemptCount is raised at most once for this instance.
			/// </summary>
			private bool counted;

			private Type providerType;

			private byte[] publicKeyBlob;

			private byte[] privateKeyBlob;

			/// <summary>
			/// Disposes the timer only when one exists, then drops the static reference.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ReleaseInstance()
			{
				System.Threading.Timer usageTimer = UsageTimer;
				if (usageTimer != null)
				{
					usageTimer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public UsageChecker(LicenseData options, LicenseRecord state, Type providerType, byte[] publicKey, byte[] privateKey)
			{
				d.Bootstrapper.SLV0fFIsptsZtjvFft17();
				// These empty arrays are replaced by the arguments below, so the fields end up
				// holding whatever is passed, including null.
				publicKeyBlob = new byte[0];
				privateKeyBlob = new byte[0];
				this.options = options;
				this.state = state;
				this.providerType = providerType;
				publicKeyBlob = publicKey;
				privateKeyBlob = privateKey;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CheckUsage(object e)
			{
				// Each call increments and saves the record before checking the limit, so the
				// stored count grows on every call.
				lock (SyncRoot)
				{
					state.RecordCount++;
					Licensing.LicenseGuard.GetState().JCAGPLFGKDPLCGIHGMAPBFJFLCNHJLHLNEFG(state.RecordCount);
					SaveLicenseState(ref state, providerType, true, null);
					// The limit is inclusive, so with MaxSeats 10 the tenth call starts the
					// handling.
					if (state.RecordCount >= options.MaxSeats)
					{
						if (!counted)
						{
							Counters.AttemptCount++;
							counted = true;
						}
						if ((options.AllowAutoUpdate && Counters.FailureCount <= Counters.AttemptCount) || (!options.AllowAutoUpdate && Counters.AttemptCount > 0))
						{
							if (options != null && options.AllowScreenshots)
							{
								Licensing.LicenseGuard.GetState().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(Licensing.NotificationKind.ExpiredQuiet);
							}
							else
							{
								Licensing.LicenseGuard.GetState().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(Licensing.NotificationKind.Expired);
							}
							if (Licensing.LicenseGuard.GetState().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == Licensing.StorageLocation.Local)
							{
								Licensing.LicenseGuard.GetState().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(Licensing.LicenseGuard.GetState().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO());
							}
							if (Licensing.LicenseGuard.GetState().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == Licensing.StorageLocation.ExternalAssembly)
							{
								Licensing.LicenseGuard.GetState().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(Licensing.LicenseGuard.GetState().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO());
							}
							UsageTimer.Dispose();
							if (options.AllowSyncing)
							{
								// Remaining uses are clamped at zero, for example 10 seats with 12
								// counted shows 0.
								int num = options.MaxSeats - state.RecordCount;
								if (num < 0)
								{
									num = 0;
								}
								string text = options.Edition;
								text = text.Replace(StoredKeyNames.FieldKey25, state.RecordCount.ToString());
								text = text.Replace(StoredKeyNames.FieldKey26, options.MaxSeats.ToString());
								text = text.Replace(StoredKeyNames.FieldKey17, num.ToString());
								if (options.AllowLogging)
								{
									if (ValidationEnabled)
									{
										ClockGuard.ExpiryTimer = new System.Threading.Timer(new TimerCallback(new ClockGuard().Close2), null, StatusCode, 30000);
									}
									try
									{
										EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
									}
									catch
									{
									}
								}
								ShowMessage(text);
							}
							// Without AllowLogging the method returns after the message, leaving
							// the process running.
							if (!options.AllowLogging)
							{
								return;
							}
							try
							{
								TerminateProcess(GetCurrentProcess(), 1);
								return;
							}
							catch
							{
								return;
							}
						}
					}
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			static UsageChecker()
			{
				d.Bootstrapper.SLV0fFIsptsZtjvFft17();
			}
		}

		internal partial class LicenseKeyStore : RSA
		{
			private const int ProtocolVersionOne = 1;

			private const int ProtocolVersionTwo = 2;

			internal int KeySize;

			/// <summary>
			/// Each part starts as null and stays null unless FromXmlString finds its element.
			/// </summary>
			internal LicenseKeyPart Modulus;

			internal LicenseKeyPart Exponent;

			internal LicenseKeyPart P;

			internal LicenseKeyPart Q;

			internal LicenseKeyPart DP;

			internal LicenseKeyPart DQ;

			internal LicenseKeyPart InverseQ;

			internal LicenseKeyPart D;

			internal static byte[] DefaultKeyData;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseKeyStore()
			{
				d.Bootstrapper.SLV0fFIsptsZtjvFft17();
				// Stored in bytes, so 256 here matches 2048 bits.
				KeySize = 256;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseKeyStore(int e)
			{
				d.Bootstrapper.SLV0fFIsptsZtjvFft17();
				// Converts a size in bits to bytes, for example 1024 becomes 128.
				KeySize = e / 8;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public override void FromXmlString(string e)
			{
				StringReader input = new StringReader(e);
				XmlTextReader xmlTextReader = new XmlTextReader(input);
				// A null resolver keeps the reader from fetching external resources referenced by
				// the XML.
				xmlTextReader.XmlResolver = null;
				// All parts are cleared first, so an element missing from the input leaves its
				// part null instead of keeping an older value.
				Modulus = (Exponent = (P = (Q = (DP = (DQ = (InverseQ = (D = null)))))));
				while (true)
				{
					string localName;
					// MoveToContent skips whitespace, comments and processing instructions. Only
					// element starts, element ends and end of input are accepted, and any other
					// content node throws.
					switch (xmlTextReader.MoveToContent())
					{
					default:
						throw new ArgumentException();
					case XmlNodeType.EndElement:
						xmlTextReader.ReadEndElement();
						break;
					case XmlNodeType.None:
						// End of input ends parsing with whatever parts were filled.
						return;
					case XmlNodeType.Element:
						localName = xmlTextReader.Name;
						// Each candidate name is tried in turn, and the && chain stops at the
						// first call that returns true.
						if (!MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, localName, App.Security.PayloadDecryptor.LookupString(1232), ref Modulus) && !MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, localName, App.Security.PayloadDecryptor.LookupString(1236), ref Exponent) && !MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, localName, App.Security.PayloadDecryptor.LookupString(1240), ref P) && !MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, localName, App.Security.PayloadDecryptor.LookupString(1244), ref Q) && !MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, localName, App.Security.PayloadDecryptor.LookupString(1248), ref DP) && !MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, localName, App.Security.PayloadDecryptor.LookupString(1252), ref DQ) && !MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, localName, App.Security.PayloadDecryptor.LookupString(1256), ref InverseQ) && !MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlTextReader, localName, App.Security.PayloadDecryptor.LookupString(824), ref D))
						{
							// When no known name matched, the element's text is read and discarded
							// so the loop moves past it.
							xmlTextReader.ReadString();
						}
						break;
					}
				}
			}
		}
	}
}
