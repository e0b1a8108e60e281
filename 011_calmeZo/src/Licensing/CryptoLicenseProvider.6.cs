/*
 * Runs the periodic license checks of CryptoLicenseProvider from timer callbacks.
 * ChannelLicenseChecker sends a request over a channel and moves its last check time forward only
 * when a signed reply echoes its nonce and install id. Once too long passes without such a reply,
 * it notifies the host, resets it and forwards a failure. LicenseChecker and ValidationWatcher
 * each count one launch in a shared LicenseCounters and, when the count hits the limit, set an
 * expired message kind, notify the host, may show a message and may end the process. Each
 * ReleaseTimer disposes its timer and clears the static Instance.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;
using System.Threading;

namespace Licensing
{
	[DesignTimeVisible(false)]
	internal partial class CryptoLicenseProvider : LicenseProvider
	{
		private partial class ChannelLicenseChecker
		{
			internal void CheckLicense(object state)
			{
				// The elapsed time is measured in seconds and compared with validDays as it
				// stands. Only a verified reply resets lastCheckTime, so repeated failed or
				// unanswered calls end up here.
				if ((DateTime.Now - lastCheckTime).TotalSeconds > validDays)
				{
					if (HostContext.ServiceHost.GetCurrent().GetOrigin() == HostContext.AssemblyOrigin.HDD)
					{
						HostContext.ServiceHost.GetCurrent().NotifyHost(HostContext.MessageKind.ValidationTimeout);
					}
					if (HostContext.ServiceHost.GetCurrent().GetOrigin() == HostContext.AssemblyOrigin.ExternalAssembly)
					{
						HostContext.ServiceHost.GetCurrent().NotifyExternal(HostContext.MessageKind.ValidationTimeout);
					}
					ReleaseTimer();
					HostContext.ServiceHost.Reset();
					ForwardHandleFailure(info);
					return;
				}
				// Skips this tick while a channel is still being created, so two ticks do not
				// build channels at once.
				if (isCreatingChannel)
				{
					return;
				}
				if (channel == null)
				{
					CreateChannel();
				}
				// CreateChannel may leave channel null; the tick then does nothing and the next
				// tick tries again.
				if (channel == null)
				{
					return;
				}
				try
				{
					byte[] idBytes = BitConverter.GetBytes(licenseId);
					// A fresh random nonce per request lets the reply be tied to this request, so
					// an old reply cannot pass the echo check below.
					byte[] nonce = new byte[8];
					using (RandomNumberGenerator rng = RandomNumberGenerator.Create())
					{
						rng.GetBytes(nonce);
					}
					// Layout: byte 0 is the request kind, bytes 1-8 the id, 9-16 the nonce, 17-32
					// the install id, then the payload. A 10-byte payload gives 43 bytes.
					byte[] request = new byte[33 + payload.Length];
					// Kind 2 is sent only when the timer state is a boxed true; null or any other
					// state sends kind 1.
					if (state is bool && (bool)state)
					{
						request[0] = 2;
					}
					else
					{
						request[0] = 1;
					}
					Array.Copy(idBytes, 0, request, 1, 8);
					Array.Copy(nonce, 0, request, 9, 8);
					Array.Copy(installId.ToByteArray(), 0, request, 17, 16);
					Array.Copy(payload, 0, request, 33, payload.Length);
					byte[] response = channel.Process(request);
					if (response != null && response.Length >= 8)
					{
						byte[] data = response;
						// The reply is parsed only after its signature is accepted; anything else
						// leaves lastCheckTime unchanged.
						if (LicenseSettings.ValidateSignedData(data))
						{
							MemoryStream memoryStream = new MemoryStream(data);
							BinaryReader binaryReader = new BinaryReader(memoryStream);
							memoryStream.Position = 0L;
							// The reply starts with an Int32 length N, followed by N signed bytes.
							// Every byte after them is the echo, so a 100-byte reply with N = 60
							// gives a 36-byte echo.
							byte[] signedPart = binaryReader.ReadBytes(binaryReader.ReadInt32());
							byte[] echo = binaryReader.ReadBytes((int)(memoryStream.Length - 4L - signedPart.Length));
							binaryReader.Close();
							// The echo must carry this request's nonce and the install id. A
							// signed reply to another request or installation is ignored.
							if (ArraySegmentEquals(nonce, echo, 0, 0, 8) && ArraySegmentEquals(installId.ToByteArray(), echo, 0, 8, 16))
							{
								lastCheckTime = DateTime.Now;
							}
						}
					}
				}
				catch
				{
					// Any failure in the exchange rebuilds the channel for the next tick. Errors
					// from the rebuild are swallowed, so the timer callback never throws.
					try
					{
						CloseChannel();
						CreateChannel();
					}
					catch
					{
					}
				}
			}
		}

		/// <summary>
		/// Launch counts shared by the checkers; a checker treats the license as used up when
		/// LaunchCount reaches LaunchLimit.
		/// </summary>
		private class LicenseCounters
		{
			internal int LaunchLimit;
			internal int LaunchCount;
		}

		private class LicenseChecker
		{
			internal static LicenseChecker Instance;
			internal Timer ReminderTimer;
			internal LicenseCounters counter;
			private bool isCounted;
			private LicenseSettings info;
			private Assembly ownerAssembly;

			public LicenseChecker(LicenseSettings settings, Assembly assembly)
			{
				ownerAssembly = assembly;
				info = settings;
			}

			/// <summary>
			/// Disposes the timer if one was set and clears the static Instance.
			/// </summary>
			public void ReleaseTimer()
			{
				if (ReminderTimer != null)
				{
					ReminderTimer.Dispose();
				}
				Instance = null;
			}

			internal void RunCheck(object state)
			{
				try
				{
					// The timer is disposed on its first tick, so the check runs once. An error
					// here, such as a null timer, is ignored.
					ReminderTimer.Dispose();
				}
				catch
				{
				}
				// isCounted makes repeated calls on the same instance add only one launch.
				if (!isCounted)
				{
					counter.LaunchCount++;
					isCounted = true;
				}
				try
				{
					// With AllowPrint, limit 5 and 4 earlier launches, this run makes the count 5
					// and 5 <= 5 expires. Without AllowPrint, any count above zero expires.
					if ((info.AllowPrint && counter.LaunchLimit <= counter.LaunchCount) || (!info.AllowPrint && counter.LaunchCount > 0))
					{
						if (info != null && info.IsBeta)
						{
							HostContext.ServiceHost.GetCurrent().SetMessageKind(HostContext.MessageKind.BetaExpired);
						}
						else
						{
							HostContext.ServiceHost.GetCurrent().SetMessageKind(HostContext.MessageKind.Expired);
						}
						if (HostContext.ServiceHost.GetCurrent().GetOrigin() == HostContext.AssemblyOrigin.HDD)
						{
							HostContext.ServiceHost.GetCurrent().NotifyHost(HostContext.ServiceHost.GetCurrent().GetMessageKind());
						}
						if (HostContext.ServiceHost.GetCurrent().GetOrigin() == HostContext.AssemblyOrigin.ExternalAssembly)
						{
							HostContext.ServiceHost.GetCurrent().NotifyExternal(HostContext.ServiceHost.GetCurrent().GetMessageKind());
						}
						// With AllowSave the text in info.Channel is shown. With AllowModify the
						// main window is first disabled, and a reminder timer may be armed to end
						// the process later.
						if (info.AllowSave)
						{
							if (info.AllowModify)
							{
								if (heartbeatEnabled)
								{
									ExpiryReminder.ReminderTimer = new Timer(new TimerCallback(new ExpiryReminder().OnReminderTick), null, initialDelay, 30000);
								}
								try
								{
									EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
								}
								catch
								{
								}
							}
							string message = info.Channel;
							ShowMessage(message);
						}
						// With AllowModify the process is ended with exit code 1 after any
						// message; all errors in this path are swallowed.
						if (info.AllowModify)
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
				catch
				{
				}
			}
		}

		private class ExpiryReminder
		{
			internal static Timer ReminderTimer;

			/// <summary>
			/// Runs on a timer thread after initialDelay, so it ends the process apart from the
			/// thread that shows the message. The timer is disposed first so the 30000 ms period
			/// never fires a second time.
			/// </summary>
			internal void OnReminderTick(object state)
			{
				ReminderTimer.Dispose();
				try
				{
					TerminateProcess(GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}
		}

		private class ValidationWatcher
		{
			internal static ValidationWatcher Instance;
			internal Timer CheckTimer;
			internal LicenseCounters Counter;
			private bool isCounted;
			private LicenseSettings info;
			private LicenseData licenseData;
			private Type recordType;
			private byte[] keyMaterial = new byte[0];
			private byte[] ivMaterial = new byte[0];

			public ValidationWatcher(LicenseSettings settings, LicenseData data, Type type, byte[] key, byte[] iv)
			{
				info = settings;
				licenseData = data;
				recordType = type;
				keyMaterial = key;
				ivMaterial = iv;
			}

			public void ReleaseTimer()
			{
				if (CheckTimer != null)
				{
					CheckTimer.Dispose();
				}
				Instance = null;
			}

			internal void Evaluate(object state)
			{
				string message;
				lock (SyncRoot)
				{
					// CheckDate is stored only when the clock is at or past it, so the saved date
					// never moves backward within this method. A clock set back still compares
					// against the latest time seen.
					if (DateTime.Compare(DateTime.Now, licenseData.CheckDate) >= 0)
					{
						licenseData.CheckDate = DateTime.Now;
						SaveLicense(ref licenseData, recordType, true, null);
					}
					// Launches are counted, and expiry tested, only once the stored date has
					// reached the issue date.
					if (licenseData.CheckDate >= info.IssueDate)
					{
						if (!isCounted)
						{
							Counter.LaunchCount++;
							isCounted = true;
						}
						if ((info.AllowPrint && Counter.LaunchLimit <= Counter.LaunchCount) || (!info.AllowPrint && Counter.LaunchCount > 0))
						{
							try
							{
								if (info != null && info.IsBeta)
								{
									HostContext.ServiceHost.GetCurrent().SetMessageKind(HostContext.MessageKind.BetaExpired);
								}
								else
								{
									HostContext.ServiceHost.GetCurrent().SetMessageKind(HostContext.MessageKind.Expired);
								}
								if (HostContext.ServiceHost.GetCurrent().GetOrigin() == HostContext.AssemblyOrigin.HDD)
								{
									HostContext.ServiceHost.GetCurrent().NotifyHost(HostContext.ServiceHost.GetCurrent().GetMessageKind());
								}
								if (HostContext.ServiceHost.GetCurrent().GetOrigin() == HostContext.AssemblyOrigin.ExternalAssembly)
								{
									HostContext.ServiceHost.GetCurrent().NotifyExternal(HostContext.ServiceHost.GetCurrent().GetMessageKind());
								}
								CheckTimer.Dispose();
								// The message comes from info.CompanyName, with the expiry
								// placeholder replaced by the issue date and the now placeholder
								// by the current time.
								if (info.AllowPlugins)
								{
									message = info.CompanyName;
									message = message.Replace(LicenseLocations.ExpiryPlaceholder, info.IssueDate.ToString());
									message = message.Replace(LicenseLocations.NowPlaceholder, DateTime.Now.ToString());
									if (info.AllowModify)
									{
										if (heartbeatEnabled)
										{
											ExpiryReminder.ReminderTimer = new Timer(new TimerCallback(new ExpiryReminder().OnReminderTick), null, initialDelay, 30000);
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
								if (info.AllowModify)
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
							catch
							{
							}
						}
					}
				}
			}
		}

		private partial class TrialExpiryWatcher
		{
			/// <summary>
			/// Holds the license settings, the license data and the counters it is given; only
			/// construction and timer release are defined here.
			/// </summary>
			internal static TrialExpiryWatcher Instance;
			internal Timer ExpiryTimer;
			private LicenseSettings info;
			private LicenseData state;
			internal LicenseCounters Counter;
			private bool counterIncremented;
			private Type licenseType;
			private byte[] keyMaterial = new byte[0];
			private byte[] ivMaterial = new byte[0];

			public TrialExpiryWatcher(LicenseSettings settings, LicenseData data, Type type, byte[] key, byte[] iv)
			{
				info = settings;
				state = data;
				licenseType = type;
				keyMaterial = key;
				ivMaterial = iv;
			}

			/// <summary>
			/// Disposes ExpiryTimer if set and clears the static Instance.
			/// </summary>
			public void ReleaseTimer()
			{
				if (ExpiryTimer != null)
				{
					ExpiryTimer.Dispose();
				}
				Instance = null;
			}
		}
	}
}
