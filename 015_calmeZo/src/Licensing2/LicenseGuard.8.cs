/*
 * Timer callbacks here enforce license expiry and keep an online license session alive.
 * ScheduledCheck.RunCheck and ExpiryNotifier.HandleExpiry count one expiry attempt per instance in
 * a RetryCounters. Once the threshold is met, they record an expired activation result and persist
 * it to disk or assembly storage. Depending on flags, they then show a message, disable the main
 * window, arm a KeepAliveTimer that kills the process, or terminate at once.
 * ServiceSession.Refresh sends a nonce-stamped request through Cipher and moves LastRefresh
 * forward only on a matching reply; otherwise the session times out.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Threading;

namespace Licensing2
{
	internal partial class LicenseGuard : LicenseProvider
	{
		/// <summary>
		/// Periodic expiry check bound to one license state; RunCheck is the timer callback and
		/// ReleaseTimer tears it down.
		/// </summary>
		private class ScheduledCheck
		{
			internal static ScheduledCheck Instance;

			internal Timer CheckTimer;

			internal RetryCounters RetryState;

			private bool HasCounted;

			private LicenseData3 Info;

			private LicenseData2 State;

			private Type TargetType;

			private byte[] PrimaryPayload;

			private byte[] SecondaryPayload;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ScheduledCheck(LicenseData3 info, LicenseData2 state, Type targetType, byte[] primaryPayload, byte[] secondaryPayload)
			{
				PrimaryPayload = new byte[0];
				SecondaryPayload = new byte[0];
				Info = info;
				State = state;
				TargetType = targetType;
				PrimaryPayload = primaryPayload;
				SecondaryPayload = secondaryPayload;
			}

			/// <summary>
			/// Disposes the timer if one was created and clears the static Instance.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ReleaseTimer()
			{
				if (CheckTimer != null)
				{
					CheckTimer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void RunCheck(object context)
			{
				string message;
				bool lockTaken = false;
				object lockObject = default(object);
				try
				{
					// The lock is held across the whole check, and lockObject keeps the same
					// SyncRoot reference so the finally block exits the monitor that was entered.
					Monitor.Enter(lockObject = SyncRoot, ref lockTaken);
					// IssueDate only ever moves forward: if it is 10:00 and the clock reads 09:00,
					// it stays 10:00, so the expiry comparison uses the latest time seen, and the
					// state is saved only when it advances.
					if (DateTime.Compare(DateTime.Now, State.IssueDate) >= 0)
					{
						State.IssueDate = DateTime.Now;
						SaveLicense(ref State, TargetType, true, null);
					}
					if (State.IssueDate >= Info.ExpiryDate)
					{
						// HasCounted limits this instance to one increment, however many times the
						// timer fires after expiry.
						if (!HasCounted)
						{
							RetryState.Attempts++;
							HasCounted = true;
						}
						// With AllowPrint, the action fires once Attempts reaches MaxAttempts
						// (MaxAttempts 3, Attempts 2 becomes 3 here and fires); without it, any
						// counted attempt fires.
						if (Info.AllowPrint && RetryState.MaxAttempts <= RetryState.Attempts || !Info.AllowPrint && RetryState.Attempts > 0)
						{
							try
							{
								if (Info != null && Info.AllowPlugins)
								{
									Licensing.LicenseService.GetInstance().SetActivationResult(ActivationHost.ActivationResult.ExpiredWithPlugins);
								}
								else
								{
									Licensing.LicenseService.GetInstance().SetActivationResult(ActivationHost.ActivationResult.Expired);
								}
								// The result is written only to the storage kind currently in use;
								// other kinds persist nothing here.
								if (Licensing.LicenseService.GetInstance().GetStorageKind() == Licensing.StorageKind.HDD)
								{
									Licensing.LicenseService.GetInstance().SaveToDisk(Licensing.LicenseService.GetInstance().GetActivationResult());
								}
								if (Licensing.LicenseService.GetInstance().GetStorageKind() == Licensing.StorageKind.ExternalAssembly)
								{
									Licensing.LicenseService.GetInstance().SaveToAssembly(Licensing.LicenseService.GetInstance().GetActivationResult());
								}
								// Stops further ticks before any message or termination, so the
								// expired branch runs once for this timer.
								CheckTimer.Dispose();
								if (Info.AllowImport2)
								{
									message = Info.BackupUrl;
									// The two setting keys are placeholders in the BackupUrl text,
									// replaced by the expiry date and current time in default
									// DateTime string format.
									message = message.Replace(ConfigKeys.SettingKey19, Info.ExpiryDate.ToString());
									message = message.Replace(ConfigKeys.SettingKey20, DateTime.Now.ToString());
									if (Info.AllowSave)
									{
										if (IsValid)
										{
											// The reminder first fires after TimerDueMs, then
											// every 30000 ms; its callback terminates the process.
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
								// Without AllowSave the process keeps running after the result is
								// recorded; with it, the process is terminated with exit code 1.
								if (!Info.AllowSave)
								{
									return;
								}
								try
								{
									TerminateProcess(GetCurrentProcess(), 1);
								}
								catch
								{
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

		private partial class CheckScheduler
		{
			internal static CheckScheduler Instance;

			internal Timer CheckTimer;

			private LicenseData3 Info;

			private LicenseData2 State;

			internal RetryCounters Counter;

			private bool HasCounted;

			private Type LicenseType;

			private byte[] PrimaryPayload;

			private byte[] SecondaryPayload;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public CheckScheduler(LicenseData3 info, LicenseData2 state, Type licenseType, byte[] primaryPayload, byte[] secondaryPayload)
			{
				PrimaryPayload = new byte[0];
				SecondaryPayload = new byte[0];
				Info = info;
				State = state;
				LicenseType = licenseType;
				PrimaryPayload = primaryPayload;
				SecondaryPayload = secondaryPayload;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ReleaseTimer()
			{
				if (CheckTimer != null)
				{
					CheckTimer.Dispose();
				}
				Instance = null;
			}
		}

		/// <summary>
		/// One-shot variant that acts on expiry without consulting the stored dates; Info and the
		/// calling assembly are supplied at construction.
		/// </summary>
		private class ExpiryNotifier
		{
			internal static ExpiryNotifier Instance;

			internal Timer ExpiryTimer;

			internal RetryCounters RetryState;

			private bool HasCounted;

			private LicenseData3 Info;

			private Assembly CallingAssembly;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ExpiryNotifier(LicenseData3 info, Assembly callingAssembly)
			{
				CallingAssembly = callingAssembly;
				Info = info;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ReleaseTimer()
			{
				if (ExpiryTimer != null)
				{
					ExpiryTimer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void HandleExpiry(object context)
			{
				try
				{
					// Disposing first makes this callback effectively run once; failures are
					// ignored.
					ExpiryTimer.Dispose();
				}
				catch
				{
				}
				if (!HasCounted)
				{
					RetryState.Attempts++;
					HasCounted = true;
				}
				try
				{
					// Same threshold rule as RunCheck: the attempt limit applies only when
					// AllowPrint is set.
					if (Info.AllowPrint && RetryState.MaxAttempts <= RetryState.Attempts || !Info.AllowPrint && RetryState.Attempts > 0)
					{
						if (Info != null && Info.AllowPlugins)
						{
							Licensing.LicenseService.GetInstance().SetActivationResult(ActivationHost.ActivationResult.ExpiredWithPlugins);
						}
						else
						{
							Licensing.LicenseService.GetInstance().SetActivationResult(ActivationHost.ActivationResult.Expired);
						}
						if (Licensing.LicenseService.GetInstance().GetStorageKind() == Licensing.StorageKind.HDD)
						{
							Licensing.LicenseService.GetInstance().SaveToDisk(Licensing.LicenseService.GetInstance().GetActivationResult());
						}
						if (Licensing.LicenseService.GetInstance().GetStorageKind() == Licensing.StorageKind.ExternalAssembly)
						{
							Licensing.LicenseService.GetInstance().SaveToAssembly(Licensing.LicenseService.GetInstance().GetActivationResult());
						}
						if (Info.AllowBackup2)
						{
							if (Info.AllowSave)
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
							// Here the message shown is Info.CompanyName, and only when
							// AllowBackup2 is set.
							string message = Info.CompanyName;
							ShowMessage(message);
						}
						if (!Info.AllowSave)
						{
							return;
						}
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

		/// <summary>
		/// Holds a static timer so the scheduled termination stays referenced until it fires.
		/// </summary>
		private class KeepAliveTimer
		{
			internal static Timer ReminderTimer;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnReminder(object context)
			{
				// Disposes the timer before terminating, so repeated periods never reach a second
				// call.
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

		/// <summary>
		/// Attempt limit and count compared by the expiry callbacks above.
		/// </summary>
		private class RetryCounters
		{
			internal int MaxAttempts;

			internal int Attempts;
		}

		private partial class ServiceSession
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void Refresh(object context)
			{
				// Timeout path: with RefreshIntervalSeconds 300 and the last confirmed refresh 301
				// s ago, the session records SessionTimeout, stops its timer, schedules a
				// revocation check and forwards Info.
				if ((DateTime.Now - LastRefresh).TotalSeconds > (double)RefreshIntervalSeconds)
				{
					if (Licensing.LicenseService.GetInstance().GetStorageKind() == Licensing.StorageKind.HDD)
					{
						Licensing.LicenseService.GetInstance().SaveToDisk(ActivationHost.ActivationResult.SessionTimeout);
					}
					if (Licensing.LicenseService.GetInstance().GetStorageKind() == Licensing.StorageKind.ExternalAssembly)
					{
						Licensing.LicenseService.GetInstance().SaveToAssembly(ActivationHost.ActivationResult.SessionTimeout);
					}
					ReleaseTimer();
					Licensing.LicenseService.ScheduleRevocationCheck();
					ForwardResult(Info);
				}
				else
				{
					if (IsDisabled)
					{
						return;
					}
					// One attempt is made to open the channel; if Cipher is still null, this tick
					// is skipped.
					if (Cipher == null)
					{
						CreateChannel();
					}
					if (Cipher == null)
					{
						return;
					}
					byte[] idBytes;
					RandomNumberGenerator random;
					byte[] nonce;
					byte[] request;
					byte[] response;
					byte[] data;
					MemoryStream stream;
					BinaryReader reader;
					byte[] header;
					byte[] body;
					try
					{
						idBytes = BitConverter.GetBytes(LicenseId);
						random = RandomNumberGenerator.Create();
						nonce = new byte[8];
						random.GetBytes(nonce);
						// Layout: byte 0 mode, 1–8 LicenseId, 9–16 nonce, 17–32 ProductGuid, then
						// Payload; a 10-byte Payload gives a 43-byte request.
						request = new byte[33 + Payload.Length];
						// Mode 2 is sent only when the timer context is a boxed true; anything
						// else, including null, sends mode 1.
						if (context is bool && (bool)context)
						{
							request[0] = 2;
						}
						else
						{
							request[0] = 1;
						}
						Array.Copy(idBytes, 0, request, 1, 8);
						Array.Copy(nonce, 0, request, 9, 8);
						Array.Copy(ProductGuid.ToByteArray(), 0, request, 17, 16);
						Array.Copy(Payload, 0, request, 33, Payload.Length);
						response = Cipher.ProcessBytes(request);
						// Replies shorter than 8 bytes or failing ValidateLicense leave
						// LastRefresh unchanged, so repeated failures move the session toward
						// timeout.
						if (response != null && response.Length >= 8)
						{
							data = response;
							if (LicenseData3.ValidateLicense(data))
							{
								stream = new MemoryStream(data);
								reader = new BinaryReader(stream);
								stream.Position = 0L;
								// The reply starts with an Int32 header length; the body is
								// everything after it, e.g. a 40-byte reply with a 12-byte header
								// leaves a 24-byte body.
								header = reader.ReadBytes(reader.ReadInt32());
								body = reader.ReadBytes((int)(stream.Length - 4 - header.Length));
								reader.Close();
								// The body must echo the nonce at 0–7 and the ProductGuid at 8–23,
								// tying the reply to this request.
								if (BytesEqualAt(nonce, body, 0, 0, 8) && BytesEqualAt(ProductGuid.ToByteArray(), body, 0, 8, 16))
								{
									LastRefresh = DateTime.Now;
								}
							}
						}
					}
					catch
					{
						// Any failure in the exchange reopens the channel for the next tick;
						// errors while reopening are ignored.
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
		}
	}
}
