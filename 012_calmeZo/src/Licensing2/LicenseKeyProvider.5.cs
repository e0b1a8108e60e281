/*
 * Runs timed license checks on timer callbacks. The trial check and the online heartbeat each send
 * a request tagged with a fresh random nonce, and they accept a reply only if it gives that nonce
 * back. An accepted reply resets a timestamp. Once that timestamp is older than a limit, the
 * session is marked expired in the store that matches the key source, the timer is released, a
 * poll cycle runs and the license status is shown. LicenseEnforcer counts attempts against an
 * allowed number; at the limit it records that fact, can show a message and can end the process.
 * Disposing each timer clears its static instance field.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Security.Cryptography;
using System.Threading;
using App.Crypto;
using Licensing;

namespace Licensing2
{
	internal partial class LicenseKeyProvider : LicenseProvider
	{
		private partial class LicenseChecker
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void ValidateTrial(object state)
			{
				// Elapsed seconds since createdAt are compared with productCode, used here as a
				// limit in seconds. For example, if productCode is 600, then 601 elapsed seconds
				// take the expiry path.
				if ((DateTime.Now - createdAt).TotalSeconds > (double)productCode)
				{
					// Only the store that matches the current key source gets the SessionExpired
					// record. A source that is neither HDD nor ExternalAssembly writes nothing.
					if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.HDD)
					{
						LicenseGuard.GetLicenseInfo().WriteDiskRecord(LicenseRecord.SessionExpired);
					}
					if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.ExternalAssembly)
					{
						LicenseGuard.GetLicenseInfo().WriteAssemblyRecord(LicenseRecord.SessionExpired);
					}
					// The timer is released before the poll cycle and the status display. The
					// return then skips the network request for this expired call.
					ReleaseCheckTimer();
					LicenseGuard.RunPollCycle();
					ShowLicenseStatus(license);
					return;
				}
				byte[] idBytes;
				RandomNumberGenerator random;
				byte[] nonce;
				byte[] request;
				ActivationClient client;
				byte[] response;
				byte[] decrypted;
				SymmetricAlgorithm symmetricAlgorithm;
				ICryptoTransform transform;
				MemoryStream memoryStream;
				CryptoStream cryptoStream;
				try
				{
					idBytes = BitConverter.GetBytes(licenseId);
					random = RandomNumberGenerator.Create();
					nonce = new byte[8];
					random.GetBytes(nonce);
					// Request layout: byte 0 is the request type, bytes 1-8 the id, bytes 9-16 the
					// nonce, bytes 17-32 the GUID, and licenseData follows from byte 33. A
					// 100-byte licenseData gives a 133-byte request.
					request = new byte[33 + licenseData.Length];
					request[0] = 1;
					Array.Copy(idBytes, 0, request, 1, 8);
					Array.Copy(nonce, 0, request, 9, 8);
					Array.Copy(installGuid.ToByteArray(), 0, request, 17, 16);
					Array.Copy(licenseData, 0, request, 33, licenseData.Length);
					client = new ActivationClient(machineId);
					response = client.ActivateLicense(request);
					// A null reply or one shorter than 8 bytes is ignored, so createdAt keeps its
					// old value and the clock keeps running.
					if (response != null && response.Length >= 8)
					{
						decrypted = new byte[0];
						symmetricAlgorithm = EmbeddedPayloadDecryptor.CreateAlgorithm();
						symmetricAlgorithm.Mode = CipherMode.CBC;
						transform = symmetricAlgorithm.CreateDecryptor(EncryptionKey, EncryptionIv);
						memoryStream = new MemoryStream();
						cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
						cryptoStream.Write(response, 0, response.Length);
						// FlushFinalBlock handles the final block and its padding. A reply that
						// fails to decrypt throws here and ends in the empty catch below.
						cryptoStream.FlushFinalBlock();
						decrypted = memoryStream.ToArray();
						memoryStream.Close();
						cryptoStream.Close();
						// Only an 8-byte plaintext equal to the nonce that was sent counts as
						// proof. Resetting createdAt pushes expiry another productCode seconds
						// into the future.
						if (decrypted != null && decrypted.Length == 8 && BytesMatchAt(decrypted, nonce, 0, 0, 8))
						{
							createdAt = DateTime.Now;
						}
					}
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Holds one online heartbeat session. The channel is created from channelFactory and
		/// rebuilt after failures, and lastSuccess tracks the last reply that was verified.
		/// </summary>
		private class OnlineLicenseSession
		{
			internal static OnlineLicenseSession Current;

			internal Timer RefreshTimer;

			private ulong seed;

			private byte[] payload;

			private int maxAgeSeconds;

			private string licenseKey;

			private DateTime lastSuccess;

			private Guid productId;

			private int retryLimit;

			private ILicenseService channel;

			private LicenseState licenseInfo;

			private ChannelFactory<ILicenseService> channelFactory;

			private bool isConnecting;

			[MethodImpl(MethodImplOptions.NoInlining)]
			private static void ReleaseLicenseInfo(LicenseState state)
			{
				LicenseChecker.ShowLicenseStatus(state);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public OnlineLicenseSession(ulong seed, byte[] payload, Guid productId, int maxAgeSeconds, string licenseKey, int retryLimit, LicenseState licenseInfo, ILicenseService channel, ChannelFactory<ILicenseService> channelFactory)
			{
				this.seed = seed;
				this.payload = payload;
				this.productId = productId;
				this.maxAgeSeconds = maxAgeSeconds;
				this.licenseKey = licenseKey;
				this.retryLimit = retryLimit;
				this.licenseInfo = licenseInfo;
				this.channel = channel;
				// The age clock starts at construction, so a session that never gets a valid reply
				// expires maxAgeSeconds after it is created.
				lastSuccess = DateTime.Now;
				this.channelFactory = channelFactory;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeTimer()
			{
				// Disposes the timer if one was set, then clears Current in either case.
				if (RefreshTimer != null)
				{
					RefreshTimer.Dispose();
				}
				Current = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CloseChannel()
			{
				IChannel communication = null;
				try
				{
					if (channel != null)
					{
						communication = channel as IChannel;
						// A faulted channel cannot be closed gracefully, so it is aborted instead.
						if (communication.State != CommunicationState.Faulted)
						{
							((ICommunicationObject)communication).Close();
						}
						else
						{
							communication.Abort();
						}
					}
				}
				catch (CommunicationException)
				{
					if (communication != null)
					{
						communication.Abort();
					}
				}
				catch (TimeoutException)
				{
					if (communication != null)
					{
						communication.Abort();
					}
				}
				catch (Exception)
				{
					if (communication != null)
					{
						communication.Abort();
					}
				}
				finally
				{
					// The channel is cleared on every path, so the next heartbeat will try to open
					// a new one.
					channel = null;
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OpenChannel()
			{
				// While the flag is set, CheckHeartbeat returns early instead of using a
				// half-built channel. If creation fails, channel keeps its previous value.
				isConnecting = true;
				try
				{
					channel = channelFactory.CreateChannel();
				}
				catch
				{
				}
				isConnecting = false;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CheckHeartbeat(object state)
			{
				// Same expiry rule as the trial check, but measured from lastSuccess against
				// maxAgeSeconds.
				if ((DateTime.Now - lastSuccess).TotalSeconds > (double)maxAgeSeconds)
				{
					if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.HDD)
					{
						LicenseGuard.GetLicenseInfo().WriteDiskRecord(LicenseRecord.SessionExpired);
					}
					if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.ExternalAssembly)
					{
						LicenseGuard.GetLicenseInfo().WriteAssemblyRecord(LicenseRecord.SessionExpired);
					}
					DisposeTimer();
					LicenseGuard.RunPollCycle();
					ReleaseLicenseInfo(licenseInfo);
					return;
				}
				if (isConnecting)
				{
					return;
				}
				if (channel == null)
				{
					OpenChannel();
				}
				// If opening failed, this tick is skipped and the next tick tries again.
				if (channel == null)
				{
					return;
				}
				byte[] idBytes;
				RandomNumberGenerator random;
				byte[] nonce;
				byte[] request;
				byte[] response;
				byte[] reply;
				MemoryStream memoryStream;
				BinaryReader binaryReader;
				byte[] header;
				byte[] echo;
				try
				{
					idBytes = BitConverter.GetBytes(seed);
					random = RandomNumberGenerator.Create();
					nonce = new byte[8];
					random.GetBytes(nonce);
					request = new byte[33 + payload.Length];
					// A boxed true as the timer state selects request type 2. Anything else,
					// including null, selects type 1.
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
					Array.Copy(productId.ToByteArray(), 0, request, 17, 16);
					Array.Copy(payload, 0, request, 33, payload.Length);
					response = channel.ProcessLicense(request);
					if (response != null && response.Length >= 8)
					{
						reply = response;
						// The reply must pass TryValidateLicense before its contents are parsed.
						if (LicenseState.TryValidateLicense(reply))
						{
							memoryStream = new MemoryStream(reply);
							binaryReader = new BinaryReader(memoryStream);
							memoryStream.Position = 0L;
							// Reply format: an Int32 length L, then L header bytes, and the rest
							// is the echo. A 100-byte reply with L = 60 leaves a 36-byte echo.
							header = binaryReader.ReadBytes(binaryReader.ReadInt32());
							echo = binaryReader.ReadBytes((int)(memoryStream.Length - 4 - header.Length));
							binaryReader.Close();
							// Echo bytes 0-7 must equal the nonce and bytes 8-23 the product GUID.
							// Only then is lastSuccess refreshed.
							if (BytesMatchAt(nonce, echo, 0, 0, 8) && BytesMatchAt(productId.ToByteArray(), echo, 0, 8, 16))
							{
								lastSuccess = DateTime.Now;
							}
						}
					}
				}
				catch
				{
					try
					{
						// After any failure the channel is rebuilt. Errors during the rebuild are
						// ignored until the next tick.
						CloseChannel();
						OpenChannel();
					}
					catch
					{
					}
				}
			}
		}

		private class RetryCounters
		{
			/// <summary>
			/// The number of attempts allowed before enforcement applies.
			/// </summary>
			internal int AllowedAttempts;

			/// <summary>
			/// Attempts counted so far. An enforcer adds to it the first time its callback runs.
			/// </summary>
			internal int AttemptCount;
		}

		private class LicenseEnforcer
		{
			internal static LicenseEnforcer Instance;

			internal Timer RetryTimer;

			internal RetryCounters Counters;

			private bool attemptCounted;

			private LicenseState licenseInfo;

			private System.Reflection.Assembly assembly;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseEnforcer(LicenseState licenseInfo, System.Reflection.Assembly assembly)
			{
				this.assembly = assembly;
				this.licenseInfo = licenseInfo;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeRetryTimer()
			{
				if (RetryTimer != null)
				{
					RetryTimer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void EnforceLicense(object state)
			{
				try
				{
					// The timer is disposed first, so this callback runs at most once per timer. A
					// failure to dispose is ignored.
					RetryTimer.Dispose();
				}
				catch
				{
				}
				// attemptCounted keeps repeated calls on the same enforcer from counting twice.
				if (!attemptCounted)
				{
					Counters.AttemptCount++;
					attemptCounted = true;
				}
				try
				{
					// With FlagSetting40 set, enforcement starts when AttemptCount reaches
					// AllowedAttempts; with 3 allowed, the third counted attempt triggers it.
					// Without the flag, any positive count triggers it.
					if ((licenseInfo.FlagSetting40 && Counters.AllowedAttempts <= Counters.AttemptCount) || (!licenseInfo.FlagSetting40 && Counters.AttemptCount > 0))
					{
						if (licenseInfo != null && licenseInfo.FlagSetting14)
						{
							LicenseGuard.GetLicenseInfo().SetRecord(LicenseRecord.LimitReachedFlagged);
						}
						else
						{
							LicenseGuard.GetLicenseInfo().SetRecord(LicenseRecord.LimitReached);
						}
						// The record just set is written to the store that matches the key source.
						if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.HDD)
						{
							LicenseGuard.GetLicenseInfo().WriteDiskRecord(LicenseGuard.GetLicenseInfo().GetRecord());
						}
						if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.ExternalAssembly)
						{
							LicenseGuard.GetLicenseInfo().WriteAssemblyRecord(LicenseGuard.GetLicenseInfo().GetRecord());
						}
						// When Checked is set, the Region text is shown as a message. With
						// FlagSetting43 also set, the main window is disabled before the message
						// appears.
						if (licenseInfo.Checked)
						{
							if (licenseInfo.FlagSetting43)
							{
								if (IsLicensed2)
								{
									// The timer's first call comes after ValidationState
									// milliseconds and it repeats every 30000 ms. Its first call
									// ends the process.
									HeartbeatChecker.ReminderTimer = new Timer(new HeartbeatChecker().RefreshWindow, null, ValidationState, 30000);
								}
								try
								{
									EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
								}
								catch
								{
								}
							}
							string s = licenseInfo.Region;
							ShowMessage(s);
						}
						// With FlagSetting43, the process is terminated with exit code 1 after any
						// message has been shown.
						if (licenseInfo.FlagSetting43)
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

		private class HeartbeatChecker
		{
			internal static Timer ReminderTimer;

			/// <summary>
			/// Disposes the shared reminder timer so it does not fire again, then ends the process
			/// with exit code 1.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void RefreshWindow(object state)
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

		private partial class TimeLimitWatcher
		{
			internal static TimeLimitWatcher Instance;

			internal Timer ExpiryTimer;

			internal RetryCounters Counter;

			private bool counted;

			private LicenseState licenseInfo;

			private LicenseData licenseData;

			private Type ownerType;

			private byte[] keyMaterial;

			private byte[] checksum;

			/// <summary>
			/// Stores the license state, license data, owner type and the two byte arrays given,
			/// with no checks on them.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			public TimeLimitWatcher(LicenseState licenseInfo, LicenseData licenseData, Type ownerType, byte[] keyMaterial, byte[] checksum)
			{
				this.keyMaterial = new byte[0];
				this.checksum = new byte[0];
				this.licenseInfo = licenseInfo;
				this.licenseData = licenseData;
				this.ownerType = ownerType;
				this.keyMaterial = keyMaterial;
				this.checksum = checksum;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeJobTimer()
			{
				// Disposes the expiry timer if one was set, then clears the static Instance in
				// either case.
				if (ExpiryTimer != null)
				{
					ExpiryTimer.Dispose();
				}
				Instance = null;
			}
		}
	}
}
