/*
 * Runs periodic license checks from timer callbacks. HeartbeatChecker.Beat and
 * RemoteLicenseClient.CheckRemote each send a server request made of a 33-byte header plus a
 * payload. Each one moves its last-success time forward only when the reply carries back the
 * random nonce it sent. If no success arrives within the configured number of seconds, it records
 * ConnectionLost for the current license source, stops its timer, resets the activation state and
 * reports expiry. LicenseChecker.RunCheck compares usage counters, marks the license expired, and
 * can show a message and end the process, with HeartbeatHolder as a timed termination path.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Threading;
using LicenseCore;

namespace Licensing
{
	internal partial class AppLicenseProvider : LicenseProvider
	{
		private partial class HeartbeatChecker
		{
			/// <summary>
			/// The timer argument is ignored. The deadline is checked before any send, so a reply
			/// that would have succeeded cannot rescue an interval that has already lapsed. For
			/// example, with intervalSeconds 60 and a last success 61 seconds ago, the session ends
			/// on this tick.
			/// </summary>
			internal void Beat(object e)
			{
				if ((DateTime.Now - lastBeat).TotalSeconds > (double)intervalSeconds)
				{
					if (ActivationState.Current().GetSource() == LicenseSource.HDD)
					{
						ActivationState.Current().WriteHddStatus(LicenseStatus.ConnectionLost);
					}
					if (ActivationState.Current().GetSource() == LicenseSource.ExternalAssembly)
					{
						ActivationState.Current().WriteAssemblyStatus(LicenseStatus.ConnectionLost);
					}
					StopTimer();
					ActivationState.Reset();
					ReportExpired(state);
				}
				else
				{
					try
					{
						byte[] bytes = BitConverter.GetBytes(sessionTicks);
						RandomNumberGenerator random = RandomNumberGenerator.Create();
						byte[] array = new byte[8];
						random.GetBytes(array);
						// Request layout: byte 0 is the message type (1), bytes 1-8 are
						// sessionTicks, bytes 9-16 are a fresh random nonce, bytes 17-32 are the
						// session GUID, and the payload follows. A 10-byte payload gives a 43-byte
						// request.
						byte[] array2 = new byte[33 + payload.Length];
						array2[0] = 1;
						Array.Copy(bytes, 0, array2, 1, 8);
						Array.Copy(array, 0, array2, 9, 8);
						Array.Copy(sessionId.ToByteArray(), 0, array2, 17, 16);
						Array.Copy(payload, 0, array2, 33, payload.Length);
						LicenseCipher cipher = new LicenseCipher(serverUrl);
						byte[] response = cipher.Exchange(array2);
						// Null or short replies leave lastBeat unchanged, so they count against
						// the deadline.
						if (response != null && response.Length >= 8)
						{
							byte[] array3 = new byte[0];
							SymmetricAlgorithm symmetricAlgorithm = App.Verification.ResourceStringDecoder.CreateAlgorithm();
							symmetricAlgorithm.Mode = CipherMode.CBC;
							// The reply is decrypted in CBC mode with KeyBytes and IvBytes.
							ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(KeyBytes, IvBytes);
							MemoryStream memoryStream = new MemoryStream();
							CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
							cryptoStream.Write(response, 0, response.Length);
							cryptoStream.FlushFinalBlock();
							array3 = memoryStream.ToArray();
							memoryStream.Close();
							cryptoStream.Close();
							// Success requires the plaintext to be exactly the 8-byte nonce sent
							// on this tick, which ties the reply to this request.
							if (array3 != null && array3.Length == 8 && BytesMatch(array3, array, 0, 0, 8))
							{
								lastBeat = DateTime.Now;
							}
						}
					}
					catch
					{
					}
				}
			}
		}

		private class RemoteLicenseClient
		{
			/// <summary>
			/// Static slot for the active client; DisposeTimer clears it.
			/// </summary>
			internal static RemoteLicenseClient Instance;

			internal Timer RefreshTimer;

			private ulong licenseId;

			private byte[] payload;

			private int timeoutSeconds;

			private string serverUrl;

			private DateTime lastCheck;

			private Guid sessionId;

			private int retryCount;

			private IBinaryTransform channel;

			private LicenseLoader state;

			private ChannelFactory<IBinaryTransform> channelFactory;

			/// <summary>
			/// Set while OpenChannel runs so that overlapping CheckRemote ticks return early
			/// instead of creating a second channel.
			/// </summary>
			private bool isOpening;

			private static void ReportFailure(LicenseLoader loader)
			{
				HeartbeatChecker.ReportExpired(loader);
			}

			/// <summary>
			/// lastCheck starts at construction, so the first timeout window is counted from
			/// creation.
			/// </summary>
			public RemoteLicenseClient(ulong id, byte[] data, Guid session, int timeout, string url, int retries, LicenseLoader loader, IBinaryTransform transform, ChannelFactory<IBinaryTransform> factory)
			{
				licenseId = id;
				payload = data;
				sessionId = session;
				timeoutSeconds = timeout;
				serverUrl = url;
				retryCount = retries;
				state = loader;
				channel = transform;
				lastCheck = DateTime.Now;
				channelFactory = factory;
			}

			public void DisposeTimer()
			{
				if (RefreshTimer != null)
				{
					RefreshTimer.Dispose();
				}
				Instance = null;
			}

			/// <summary>
			/// Closes a channel that is not faulted and aborts a faulted one. If Close throws, it
			/// falls back to Abort. The finally block always nulls the channel, so the next
			/// CheckRemote creates a new one.
			/// </summary>
			internal void AbortChannel()
			{
				IChannel communicationObject = null;
				try
				{
					try
					{
						if (channel != null)
						{
							communicationObject = (IChannel)channel;
							if (communicationObject.State != CommunicationState.Faulted)
							{
								communicationObject.Close();
							}
							else
							{
								communicationObject.Abort();
							}
						}
					}
					catch (CommunicationException)
					{
						if (communicationObject != null)
						{
							communicationObject.Abort();
						}
					}
					catch (TimeoutException)
					{
						if (communicationObject != null)
						{
							communicationObject.Abort();
						}
					}
					catch (Exception)
					{
						if (communicationObject != null)
						{
							communicationObject.Abort();
						}
					}
				}
				finally
				{
					channel = null;
				}
			}

			/// <summary>
			/// Creation errors are swallowed, leaving channel unchanged; CheckRemote then skips
			/// this tick and retries on the next.
			/// </summary>
			internal void OpenChannel()
			{
				isOpening = true;
				try
				{
					channel = channelFactory.CreateChannel();
				}
				catch
				{
				}
				isOpening = false;
			}

			/// <summary>
			/// A boxed true argument sends message type 2; any other argument sends type 1.
			/// </summary>
			internal void CheckRemote(object e)
			{
				if ((DateTime.Now - lastCheck).TotalSeconds > (double)timeoutSeconds)
				{
					if (ActivationState.Current().GetSource() == LicenseSource.HDD)
					{
						ActivationState.Current().WriteHddStatus(LicenseStatus.ConnectionLost);
					}
					if (ActivationState.Current().GetSource() == LicenseSource.ExternalAssembly)
					{
						ActivationState.Current().WriteAssemblyStatus(LicenseStatus.ConnectionLost);
					}
					DisposeTimer();
					ActivationState.Reset();
					ReportFailure(state);
					return;
				}
				if (isOpening)
				{
					return;
				}
				if (channel == null)
				{
					OpenChannel();
				}
				// Creation failed; the deadline keeps running until a later tick succeeds.
				if (channel == null)
				{
					return;
				}
				try
				{
					// Same header layout as Beat, but bytes 1-8 carry licenseId.
					byte[] bytes = BitConverter.GetBytes(licenseId);
					RandomNumberGenerator random = RandomNumberGenerator.Create();
					byte[] array = new byte[8];
					random.GetBytes(array);
					byte[] array2 = new byte[33 + payload.Length];
					if (e is bool && (bool)e)
					{
						array2[0] = 2;
					}
					else
					{
						array2[0] = 1;
					}
					Array.Copy(bytes, 0, array2, 1, 8);
					Array.Copy(array, 0, array2, 9, 8);
					Array.Copy(sessionId.ToByteArray(), 0, array2, 17, 16);
					Array.Copy(payload, 0, array2, 33, payload.Length);
					byte[] array3 = channel.TransformBytes(array2);
					if (array3 != null && array3.Length >= 8)
					{
						byte[] array4 = array3;
						// After ValidateLicense accepts the reply, it is read as a 4-byte length
						// N, then N bytes, then the rest as a tail. A 100-byte reply with N = 60
						// gives a 36-byte tail (100 - 4 - 60). Tail bytes 0-7 must equal the nonce
						// and bytes 8-23 must equal the session GUID.
						if (LicenseLoader.ValidateLicense(array4))
						{
							MemoryStream input = new MemoryStream(array4);
							BinaryReader binaryReader = new BinaryReader(input);
							input.Position = 0L;
							byte[] array5 = binaryReader.ReadBytes(binaryReader.ReadInt32());
							byte[] array6 = binaryReader.ReadBytes((int)(input.Length - 4 - array5.Length));
							binaryReader.Close();
							if (BytesMatch(array, array6, 0, 0, 8) && BytesMatch(sessionId.ToByteArray(), array6, 0, 8, 16))
							{
								lastCheck = DateTime.Now;
							}
						}
					}
				}
				catch
				{
					try
					{
						AbortChannel();
						OpenChannel();
					}
					catch
					{
					}
				}
			}
		}

		/// <summary>
		/// Two counts that RunCheck compares to decide expiry.
		/// </summary>
		private class UsageCounters
		{
			internal int activeCount;

			internal int activationCount;
		}

		private class LicenseChecker
		{
			internal static LicenseChecker Instance;

			internal Timer checkTimer;

			internal UsageCounters counters;

			private bool countedThisRun;

			private LicenseLoader state;

			private Assembly assembly;

			public LicenseChecker(LicenseLoader loader, Assembly ownerAssembly)
			{
				assembly = ownerAssembly;
				state = loader;
			}

			public void Stop()
			{
				if (checkTimer != null)
				{
					checkTimer.Dispose();
				}
				Instance = null;
			}

			/// <summary>
			/// Disposes its own timer first, so each scheduled timer runs this check once.
			/// countedThisRun lets activationCount grow by at most one per instance.
			/// </summary>
			internal void RunCheck(object e)
			{
				try
				{
					checkTimer.Dispose();
				}
				catch
				{
				}
				if (!countedThisRun)
				{
					counters.activationCount++;
					countedThisRun = true;
				}
				try
				{
					// With a usage limit, expiry happens when activeCount <= activationCount: 3
					// against 3 expires, 4 against 3 does not. Without a limit, any positive
					// activationCount expires.
					if ((state.HasUsageLimit && counters.activeCount <= counters.activationCount) || (!state.HasUsageLimit && counters.activationCount > 0))
					{
						if (state != null && state.IsTrial)
						{
							ActivationState.Current().SetStatus(LicenseStatus.TrialExpired);
						}
						else
						{
							ActivationState.Current().SetStatus(LicenseStatus.Expired);
						}
						if (ActivationState.Current().GetSource() == LicenseSource.HDD)
						{
							ActivationState.Current().WriteHddStatus(ActivationState.Current().GetStatus());
						}
						if (ActivationState.Current().GetSource() == LicenseSource.ExternalAssembly)
						{
							ActivationState.Current().WriteAssemblyStatus(ActivationState.Current().GetStatus());
						}
						if (state.ShowMessageOnExpiry)
						{
							if (state.TerminateOnExpiry && IsRevoked)
							{
								// Schedules HeartbeatHolder.OnTick with DaysRemaining as the due
								// time in milliseconds and a 30000 ms period. This ends the
								// process independently of the steps below.
								HeartbeatHolder.ActiveTimer = new Timer(new HeartbeatHolder().OnTick, null, DaysRemaining, 30000);
							}
							if (state.TerminateOnExpiry)
							{
								try
								{
									// Disables the main window before the message when termination
									// will follow.
									EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
								}
								catch
								{
								}
							}
							string message = state.ExpiryMessage;
							ShowMessage(message);
						}
						if (state.TerminateOnExpiry)
						{
							try
							{
								// Ends the process with exit code 1; errors are ignored.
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

		private class HeartbeatHolder
		{
			internal static Timer ActiveTimer;

			internal void OnTick(object e)
			{
				// Disposing first means the repeating timer acts only once.
				ActiveTimer.Dispose();
				try
				{
					TerminateProcess(GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}
		}

		private partial class ExpiryCheckWorker
		{
			internal static ExpiryCheckWorker Instance;

			internal Timer ExpiryTimer;

			internal UsageCounters State;

			private bool Notified;

			private LicenseLoader Policy;

			private LicenseData2 Tracker;

			private Type OwnerType;

			private byte[] keyMaterial;

			private byte[] ivMaterial;

			/// <summary>
			/// The key and IV fields are first set to empty arrays and then replaced by the
			/// arguments.
			/// </summary>
			public ExpiryCheckWorker(LicenseLoader policy, LicenseData2 tracker, Type ownerType, byte[] key, byte[] iv)
			{
				keyMaterial = new byte[0];
				ivMaterial = new byte[0];
				Policy = policy;
				Tracker = tracker;
				OwnerType = ownerType;
				keyMaterial = key;
				ivMaterial = iv;
			}

			/// <summary>
			/// Releases the timer and clears the static instance so a new worker can take its
			/// place.
			/// </summary>
			public void Stop()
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
