/*
 * Provides a seedable xorshift128 random source and the license checks that share this class's
 * static state. The generator methods each advance the same four state words (stateA to stateD);
 * NextBit also keeps a bit buffer and a mask between calls. The two activation methods send a
 * request that carries a fresh random nonce and accept a reply only if it echoes that nonce. On
 * success they replace a static heartbeat or session whose timer re-checks the license every
 * checkInterval seconds; on failure they set the ref action and can show a message and end the
 * process. RefreshLicense fills the static license fields from the best registry record or from
 * freshly computed values, and HasEnoughMatches counts how many 4-character key groups differ.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;

namespace Licensing
{
	internal partial class AppLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// Only the first state word takes the seed; the other three get fixed constants. Because
		/// those three are nonzero, a seed of 0 still leaves a nonzero state, and the xorshift step
		/// needs that, since an all-zero state would yield zero forever.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal void Seed(int seed)
		{
			stateA = (uint)seed;
			stateB = 842502087U;
			stateC = 3579807591U;
			stateD = 273326509U;
		}

		/// <summary>
		/// One xorshift128 step: t = a ^ (a &lt;&lt; 11), the words shift down one place, and the
		/// new d = d ^ (d &gt;&gt; 19) ^ t ^ (t &gt;&gt; 8). The result is the new d with its sign
		/// bit cleared.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextInt31()
		{
			uint num = this.stateA ^ this.stateA << 11;
			this.stateA = this.stateB;
			this.stateB = this.stateC;
			this.stateC = this.stateD;
			this.stateD = (this.stateD ^ this.stateD >> 19 ^ (num ^ num >> 8));
			uint num2 = this.stateD & 2147483647U;
			// The value 2147483647 is rejected and a new draw is taken recursively, so results lie
			// in 0..2147483646.
			bool flag = num2 == 2147483647U;
			int result;
			if (flag)
			{
				result = this.NextInt31();
			}
			else
			{
				result = (int)num2;
			}
			return result;
		}

		/// <summary>
		/// Returns a value in [0, maxValue); a maxValue of 0 gives 0, and a negative maxValue
		/// throws before the state advances.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextIntUpTo(int maxValue)
		{
			bool flag = maxValue < 0;
			if (flag)
			{
				throw new Exception(Resources.CryptoFactory.lc(884) + maxValue.ToString() + Resources.CryptoFactory.lc(888));
			}
			uint num = this.stateA ^ this.stateA << 11;
			this.stateA = this.stateB;
			this.stateB = this.stateC;
			this.stateC = this.stateD;
			// Multiplies the 31-bit sample by about 1/2^31 and then by maxValue, then truncates.
			// For example, maxValue 10 and a sample of 1073741824 (2^30) give 0.5 * 10 = 5. Even
			// the top sample 2147483647 scales to just under maxValue, so the result stays below
			// it.
			return (int)(4.656612873077393E-10 * (double)((int)(2147483647U & (this.stateD = (this.stateD ^ this.stateD >> 19 ^ (num ^ num >> 8))))) * (double)maxValue);
		}

		/// <summary>
		/// Wraps SampleRange so that the caller never gets a value outside [minValue, maxValue].
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextIntRange(int minValue, int maxValue)
		{
			int num = this.SampleRange(minValue, maxValue);
			// Any sample below minValue or above maxValue is replaced by maxValue rather than
			// redrawn, so the state advances exactly once per call.
			bool flag = num < minValue || num > maxValue;
			int result;
			if (flag)
			{
				result = maxValue;
			}
			else
			{
				result = num;
			}
			return result;
		}

		/// <summary>
		/// Throws when minValue &gt; maxValue; otherwise it advances the state once and maps the
		/// sample into [minValue, maxValue).
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private int SampleRange(int minValue, int maxValue)
		{
			bool flag = minValue > maxValue;
			if (flag)
			{
				throw new Exception(Resources.CryptoFactory.lc(892));
			}
			uint num = this.stateA ^ this.stateA << 11;
			this.stateA = this.stateB;
			this.stateB = this.stateC;
			this.stateC = this.stateD;
			// maxValue - minValue overflows to a negative int when the span exceeds int.MaxValue,
			// for example minValue -2000000000 and maxValue 2000000000.
			int num2 = maxValue - minValue;
			bool flag2 = num2 < 0;
			int result;
			if (flag2)
			{
				// In the overflowed case the full 32-bit word is scaled by about 1/2^32 and then
				// by the span computed in long arithmetic, so the whole width of the range can be
				// reached.
				result = minValue + (int)(2.3283064365386963E-10 * (double)(this.stateD = (this.stateD ^ this.stateD >> 19 ^ (num ^ num >> 8))) * (double)((long)maxValue - (long)minValue));
			}
			else
			{
				// In the normal case, with minValue 5 and maxValue 15, the span is 10; a sample of
				// 2^30 gives 5 + 5 = 10.
				result = minValue + (int)(4.656612873077393E-10 * (double)((int)(2147483647U & (this.stateD = (this.stateD ^ this.stateD >> 19 ^ (num ^ num >> 8))))) * (double)num2);
			}
			return result;
		}

		/// <summary>
		/// Returns the 31-bit sample times about 1/2^31, a double in [0, 1).
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal double NextDouble()
		{
			uint num = this.stateA ^ this.stateA << 11;
			this.stateA = this.stateB;
			this.stateB = this.stateC;
			this.stateC = this.stateD;
			return 4.656612873077393E-10 * (double)((int)(2147483647U & (this.stateD = (this.stateD ^ this.stateD >> 19 ^ (num ^ num >> 8)))));
		}

		/// <summary>
		/// Works on local copies of the four state words and writes them back at the end. Each step
		/// supplies four bytes, low byte first. An empty buffer leaves the state untouched, and a
		/// null buffer throws at buffer.Length.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal void NextBytes(byte[] buffer)
		{
			uint num = this.stateA;
			uint num2 = this.stateB;
			uint num3 = this.stateC;
			uint num4 = this.stateD;
			int i = 0;
			// The loop runs while at least four bytes remain. For a length of 6 the limit is 3:
			// one full step fills bytes 0 to 3 and the tail below fills bytes 4 and 5.
			int num5 = buffer.Length - 3;
			while (i < num5)
			{
				uint num6 = num ^ num << 11;
				num = num2;
				num2 = num3;
				num3 = num4;
				num4 ^= (num4 >> 19 ^ (num6 ^ num6 >> 8));
				buffer[i++] = (byte)num4;
				buffer[i++] = (byte)(num4 >> 8);
				buffer[i++] = (byte)(num4 >> 16);
				buffer[i++] = (byte)(num4 >> 24);
			}
			// For 1 to 3 leftover bytes one more step runs, and only as many low bytes of it as
			// fit are written; the unused high bytes of that word are dropped.
			bool flag = i < buffer.Length;
			if (flag)
			{
				uint num7 = num ^ num << 11;
				num = num2;
				num2 = num3;
				num3 = num4;
				num4 ^= (num4 >> 19 ^ (num7 ^ num7 >> 8));
				buffer[i++] = (byte)num4;
				bool flag2 = i < buffer.Length;
				if (flag2)
				{
					buffer[i++] = (byte)(num4 >> 8);
					bool flag3 = i < buffer.Length;
					if (flag3)
					{
						buffer[i++] = (byte)(num4 >> 16);
						bool flag4 = i < buffer.Length;
						if (flag4)
						{
							buffer[i] = (byte)(num4 >> 24);
						}
					}
				}
			}
			this.stateA = num;
			this.stateB = num2;
			this.stateC = num3;
			this.stateD = num4;
		}

		/// <summary>
		/// Returns the full 32-bit new state word, including its top bit.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal uint NextUInt()
		{
			uint num = this.stateA ^ this.stateA << 11;
			this.stateA = this.stateB;
			this.stateB = this.stateC;
			this.stateC = this.stateD;
			return this.stateD = (this.stateD ^ this.stateD >> 19 ^ (num ^ num >> 8));
		}

		/// <summary>
		/// Unlike NextInt31, this keeps 2147483647 as a possible result instead of redrawing it.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextNonNegative()
		{
			uint num = this.stateA ^ this.stateA << 11;
			this.stateA = this.stateB;
			this.stateB = this.stateC;
			this.stateC = this.stateD;
			return (int)(2147483647U & (this.stateD = (this.stateD ^ this.stateD >> 19 ^ (num ^ num >> 8))));
		}

		/// <summary>
		/// Returns true when the current bit is zero. Bits are served from the top bit of a
		/// buffered word down to bit 0, so one state step serves 32 calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal bool NextBit()
		{
			// A mask of 1 means bit 0 has just been used, so a new word is drawn and the mask
			// restarts at the top bit.
			bool flag = this.bitMask == 1U;
			bool result;
			if (flag)
			{
				uint num = this.stateA ^ this.stateA << 11;
				this.stateA = this.stateB;
				this.stateB = this.stateC;
				this.stateC = this.stateD;
				this.bitBuffer = (this.stateD = (this.stateD ^ this.stateD >> 19 ^ (num ^ num >> 8)));
				this.bitMask = 2147483648U;
				result = ((this.bitBuffer & this.bitMask) == 0U);
			}
			else
			{
				result = ((this.bitBuffer & (this.bitMask >>= 1)) == 0U);
			}
			return result;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private void ReservedNoOp()
		{
		}

		/// <summary>
		/// Timer handler that compares the current local time with the time stored at its previous
		/// run. If they differ by less than 10,000,000 file-time ticks (one second), it calls
		/// TerminateProcess on the current process with code 1; otherwise it records the current
		/// time for the next tick.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void CheckClockRollback(object sender, System.Timers.ElapsedEventArgs args)
		{
			bool flag = Math.Abs(DateTime.Now.ToFileTimeUtc() - AppLicenseProvider.lastClockCheck.ToFileTimeUtc()) < 10000000L;
			if (flag)
			{
				AppLicenseProvider.TerminateProcess(AppLicenseProvider.GetCurrentProcess(), 1);
			}
			AppLicenseProvider.lastClockCheck = DateTime.Now;
		}

		/// <summary>
		/// Compares count bytes of source from sourceOffset with target from targetOffset. A count
		/// of 0 returns true when the offsets pass the length check.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static bool MatchBytesAt(byte[] source, byte[] target, int sourceOffset, int targetOffset, int count)
		{
			// A span that would run past either array's end returns false instead of throwing.
			bool flag = sourceOffset + count > source.Length || targetOffset + count > target.Length;
			bool result;
			if (flag)
			{
				result = false;
			}
			else
			{
				for (int i = 0; i < count; i++)
				{
					bool flag2 = source[sourceOffset + i] != target[targetOffset + i];
					if (flag2)
					{
						return false;
					}
				}
				result = true;
			}
			return result;
		}

		/// <summary>
		/// Flag52 controls whether Text63 is shown, and Flag43 controls whether the process then
		/// ends, so the message can appear with or without termination. If termination is set but
		/// the message flag is not, the process ends without any message.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void ShowPrimaryMessageAndExit(AppLicenseProvider.LicenseData data)
		{
			bool showMessage = data.Flag52;
			if (showMessage)
			{
				string message = data.Text63;
				bool terminate = data.Flag43;
				if (terminate)
				{
					// When termination follows, an optional reminder timer with a 30000 ms period
					// and a timerDelay start is created first, and the main window is disabled,
					// before the message is shown.
					bool reminderEnabled = AppLicenseProvider.timerEnabled;
					if (reminderEnabled)
					{
						AppLicenseProvider.ClockWatchdog.ReminderTimerInstance = new System.Threading.Timer(new System.Threading.TimerCallback(new AppLicenseProvider.ClockWatchdog().OnReminderTick), null, AppLicenseProvider.timerDelay, 30000);
					}
					try
					{
						// Failures here, such as a process with no main window, are swallowed so
						// that the message and the exit still happen.
						AppLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
					}
					catch
					{
					}
				}
				AppLicenseProvider.ShowMessage(message);
			}
			// The exit step runs after ShowMessage returns, so the process ends only once the
			// message has been dealt with.
			bool terminate2 = data.Flag43;
			if (terminate2)
			{
				try
				{
					AppLicenseProvider.TerminateProcess(AppLicenseProvider.GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Same sequence as ShowPrimaryMessageAndExit, but it is gated by Flag53 and shows Text65;
		/// termination still depends on Flag43.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void ShowSecondaryMessageAndExit(AppLicenseProvider.LicenseData data)
		{
			bool showMessage = data.Flag53;
			if (showMessage)
			{
				string message = data.Text65;
				bool terminate = data.Flag43;
				if (terminate)
				{
					bool reminderEnabled = AppLicenseProvider.timerEnabled;
					if (reminderEnabled)
					{
						AppLicenseProvider.ClockWatchdog.ReminderTimerInstance = new System.Threading.Timer(new System.Threading.TimerCallback(new AppLicenseProvider.ClockWatchdog().OnReminderTick), null, AppLicenseProvider.timerDelay, 30000);
					}
					try
					{
						AppLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
					}
					catch
					{
					}
				}
				AppLicenseProvider.ShowMessage(message);
			}
			bool terminate2 = data.Flag43;
			if (terminate2)
			{
				try
				{
					AppLicenseProvider.TerminateProcess(AppLicenseProvider.GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Offline activation through LicenseActivator at settings.Text02. Returns true only when
		/// the decrypted reply is accepted by messages.xu, starts with a 0 status byte and echoes
		/// the nonce. Every other outcome, including any exception, sets action and returns false.
		/// Unless silent is set, a failure also runs one of the message-and-exit handlers.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static bool TryActivateOffline(byte[] key, byte[] iv, byte[] payload, AppLicenseProvider.LicenseData settings, AppLicenseProvider.LicenseData messages, ref SyncHelpers.ProtectionAction action, bool silent)
		{
			bool result;
			try
			{
				RandomNumberGenerator random = RandomNumberGenerator.Create();
				byte[] array = new byte[8];
				random.GetBytes(array);
				ulong nonce = BitConverter.ToUInt64(array, 0);
				// The identifier from rg is encoded as UTF-16. Its byte length must fit in a
				// single byte, because Convert.ToByte throws above 255 and that lands in the catch
				// below.
				byte[] bytes = Encoding.Unicode.GetBytes(AppLicenseProvider.rg(true, true, true, true, true, true, true));
				byte[] bytes2 = BitConverter.GetBytes(payload.Length);
				// Request layout: byte 0 is 0, bytes 1 to 8 are the nonce, byte 9 is the
				// identifier length, bytes 10 to 13 are the payload length in BitConverter order,
				// then the identifier and then the payload. With a 20-byte identifier and a
				// 100-byte payload the request is 134 bytes.
				byte[] array2 = new byte[14 + bytes.Length + payload.Length];
				array2[0] = 0;
				Array.Copy(array, 0, array2, 1, 8);
				array2[9] = Convert.ToByte(bytes.Length);
				Array.Copy(bytes2, 0, array2, 10, 4);
				Array.Copy(bytes, 0, array2, 14, bytes.Length);
				Array.Copy(payload, 0, array2, 14 + bytes.Length, payload.Length);
				AppLicenseProvider.LicenseActivator activator = new AppLicenseProvider.LicenseActivator(settings.Text02);
				byte[] array3 = activator.ActivateLicense(array2);
				// A reply whose first byte is 1 takes the Flag53/Text65 path; a null or empty
				// reply takes the Flag52/Text63 path.
				bool flag = array3 != null && array3.Length > 0 && array3[0] == 1;
				if (flag)
				{
					action = SyncHelpers.ProtectionAction.KNODFBLGCPCCMGPBHDCDBOHFCBACLBCIBEIC;
					bool flag2 = !silent;
					if (flag2)
					{
						AppLicenseProvider.ShowSecondaryMessageAndExit(messages);
					}
					result = false;
				}
				else
				{
					bool flag3 = array3 == null || array3.Length == 0;
					if (flag3)
					{
						action = SyncHelpers.ProtectionAction.KJFBBFJLCELFFMIAJCFFNJIMOAGGKMGGIDGH;
						bool flag4 = !silent;
						if (flag4)
						{
							AppLicenseProvider.ShowPrimaryMessageAndExit(messages);
						}
						result = false;
					}
					else
					{
						byte[] array4 = new byte[0];
						// The SymmetricAlgorithm from ky is forced to CBC, and the caller's key
						// and iv are used to decrypt the whole reply. A bad length or padding
						// throws into the catch.
						SymmetricAlgorithm symmetricAlgorithm = Resources.CryptoFactory.ky();
						symmetricAlgorithm.Mode = CipherMode.CBC;
						ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(key, iv);
						MemoryStream memoryStream = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
						cryptoStream.Write(array3, 0, array3.Length);
						cryptoStream.FlushFinalBlock();
						array4 = memoryStream.ToArray();
						memoryStream.Close();
						cryptoStream.Close();
						// The decrypted bytes are parsed only after messages.xu accepts them.
						bool flag5 = messages.xu(array4);
						if (flag5)
						{
							MemoryStream memoryStream2 = new MemoryStream(array4);
							BinaryReader binaryReader = new BinaryReader(memoryStream2);
							memoryStream2.Position = 0L;
							// The decrypted buffer is an Int32 length prefix and that many bytes,
							// followed by the body, which takes every remaining byte.
							byte[] array5 = binaryReader.ReadBytes(binaryReader.ReadInt32());
							byte[] array6 = binaryReader.ReadBytes((int)memoryStream2.Length - 4 - array5.Length);
							binaryReader.Close();
							// A body whose first byte is not 0 is treated like a status-1 reply.
							bool flag6 = array6.Length > 0 && array6[0] == 0;
							if (flag6)
							{
								// The body must repeat the 8 random bytes sent at request offset 1
								// at its own offset 1; a reply built for another request fails
								// here.
								bool flag7 = AppLicenseProvider.MatchBytesAt(array, array6, 0, 1, 8);
								if (flag7)
								{
									// Bytes 9 to 24 hold a Guid, and the Int32 values at 25 and 29
									// are the mode and the interval in seconds. A body shorter
									// than 33 bytes throws here and ends in the catch.
									byte[] array7 = new byte[16];
									Array.Copy(array6, 9, array7, 0, 16);
									Guid customerId = new Guid(array7);
									int licenseMode = BitConverter.ToInt32(array6, 25);
									int checkInterval = BitConverter.ToInt32(array6, 29);
									bool flag8 = AppLicenseProvider.LicenseHeartbeat.Instance != null;
									if (flag8)
									{
										AppLicenseProvider.LicenseHeartbeat.Instance.StopTimer();
									}
									// Any earlier heartbeat has its timer stopped before it is
									// replaced, so only the newest one keeps checking.
									AppLicenseProvider.LicenseHeartbeat.Instance = new AppLicenseProvider.LicenseHeartbeat(nonce, bytes, customerId, licenseMode, settings.Text02, checkInterval, messages);
									// The first check runs one interval after activation and then
									// repeats at that interval; 60 seconds gives a 60000 ms start
									// and period.
									AppLicenseProvider.LicenseHeartbeat.Instance.CheckTimer = new System.Threading.Timer(new System.Threading.TimerCallback(AppLicenseProvider.LicenseHeartbeat.Instance.RefreshVerification), null, checkInterval * 1000, checkInterval * 1000);
									result = true;
								}
								else
								{
									action = SyncHelpers.ProtectionAction.KJFBBFJLCELFFMIAJCFFNJIMOAGGKMGGIDGH;
									bool flag9 = !silent;
									if (flag9)
									{
										AppLicenseProvider.ShowPrimaryMessageAndExit(messages);
									}
									result = false;
								}
							}
							else
							{
								action = SyncHelpers.ProtectionAction.KNODFBLGCPCCMGPBHDCDBOHFCBACLBCIBEIC;
								bool flag10 = !silent;
								if (flag10)
								{
									AppLicenseProvider.ShowSecondaryMessageAndExit(messages);
								}
								result = false;
							}
						}
						else
						{
							action = SyncHelpers.ProtectionAction.KJFBBFJLCELFFMIAJCFFNJIMOAGGKMGGIDGH;
							bool flag11 = !silent;
							if (flag11)
							{
								AppLicenseProvider.ShowPrimaryMessageAndExit(messages);
							}
							result = false;
						}
					}
				}
			}
			catch (Exception)
			{
				// Any exception, whether from the request, the decryption or the parsing, is
				// reported the same way as an empty reply.
				action = SyncHelpers.ProtectionAction.KJFBBFJLCELFFMIAJCFFNJIMOAGGKMGGIDGH;
				bool flag12 = !silent;
				if (flag12)
				{
					AppLicenseProvider.ShowPrimaryMessageAndExit(messages);
				}
				result = false;
			}
			return result;
		}

		/// <summary>
		/// At process exit, runs one final remote verification (argument true) on the current
		/// online session, if there is one; errors are ignored because the process is ending.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void OnProcessExit(object sender, EventArgs args)
		{
			try
			{
				bool flag = AppLicenseProvider.OnlineLicenseSession.Instance != null;
				if (flag)
				{
					AppLicenseProvider.OnlineLicenseSession.Instance.RefreshRemoteVerification(true);
				}
			}
			catch
			{
			}
		}

		/// <summary>
		/// Online activation over a NetTcpBinding channel to the URI in settings.Text03. It follows
		/// the same reply rules as TryActivateOffline, but the reply is not decrypted: it is
		/// checked by LicenseData.xw and then parsed directly. On success the service proxy and its
		/// factory are handed to a new OnlineLicenseSession.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static bool TryActivateOnline(byte[] key, byte[] iv, AppLicenseProvider.LicenseData settings, AppLicenseProvider.LicenseData messages, ref SyncHelpers.ProtectionAction action, bool silent)
		{
			bool result;
			try
			{
				// The exit handler is added only once per process, however many times activation
				// runs.
				bool flag = !AppLicenseProvider.exitHookAttached;
				if (flag)
				{
					AppLicenseProvider.exitHookAttached = true;
					AppDomain.CurrentDomain.ProcessExit += new EventHandler(AppLicenseProvider.OnProcessExit);
				}
				RandomNumberGenerator random = RandomNumberGenerator.Create();
				byte[] array = new byte[8];
				random.GetBytes(array);
				ulong nonce = BitConverter.ToUInt64(array, 0);
				byte[] bytes = Encoding.Unicode.GetBytes(AppLicenseProvider.rg(true, true, true, true, true, true, true));
				byte[] bytes2 = Encoding.Unicode.GetBytes(Environment.MachineName);
				// Request layout: byte 0 is 0, bytes 1 to 8 are the nonce, byte 9 is the
				// identifier length, then the identifier, then one length byte, then the UTF-16
				// machine name. A 20-byte identifier and the machine name "PC01" (8 bytes) give 11
				// + 20 + 8 = 39 bytes.
				byte[] array2 = new byte[11 + bytes.Length + bytes2.Length];
				array2[0] = 0;
				Array.Copy(array, 0, array2, 1, 8);
				array2[9] = Convert.ToByte(bytes.Length);
				Array.Copy(bytes, 0, array2, 10, bytes.Length);
				// The machine name length byte sits directly after the identifier, at offset 10 +
				// identifier length.
				array2[10 + bytes.Length] = Convert.ToByte(bytes2.Length);
				Array.Copy(bytes2, 0, array2, 11 + bytes.Length, bytes2.Length);
				EndpointAddress remoteAddress = new EndpointAddress(new Uri(settings.Text03), new AddressHeader[0]);
				ChannelFactory<IBinaryTransformService> channelFactory = new ChannelFactory<IBinaryTransformService>(new NetTcpBinding(), remoteAddress);
				IBinaryTransformService service = channelFactory.CreateChannel();
				byte[] array3 = service.TransformBytes(array2);
				// The status-byte handling matches the offline path: 1 takes the secondary path
				// and an empty reply takes the primary one.
				bool flag2 = array3 != null && array3.Length > 0 && array3[0] == 1;
				if (flag2)
				{
					action = SyncHelpers.ProtectionAction.KNODFBLGCPCCMGPBHDCDBOHFCBACLBCIBEIC;
					bool flag3 = !silent;
					if (flag3)
					{
						AppLicenseProvider.ShowSecondaryMessageAndExit(messages);
					}
					result = false;
				}
				else
				{
					bool flag4 = array3 == null || array3.Length == 0;
					if (flag4)
					{
						action = SyncHelpers.ProtectionAction.KJFBBFJLCELFFMIAJCFFNJIMOAGGKMGGIDGH;
						bool flag5 = !silent;
						if (flag5)
						{
							AppLicenseProvider.ShowPrimaryMessageAndExit(messages);
						}
						result = false;
					}
					else
					{
						byte[] array4 = array3;
						// The parsing below needs the same layout as the offline path: an Int32
						// prefix, a skipped block, and a body with a status byte, the echoed
						// nonce, a Guid and two Int32 values.
						bool flag6 = AppLicenseProvider.LicenseData.xw(array4);
						if (flag6)
						{
							MemoryStream memoryStream = new MemoryStream(array4);
							BinaryReader binaryReader = new BinaryReader(memoryStream);
							memoryStream.Position = 0L;
							byte[] array5 = binaryReader.ReadBytes(binaryReader.ReadInt32());
							byte[] array6 = binaryReader.ReadBytes((int)memoryStream.Length - 4 - array5.Length);
							binaryReader.Close();
							bool flag9 = array6.Length > 0 && array6[0] == 0;
							if (flag9)
							{
								bool flag10 = AppLicenseProvider.MatchBytesAt(array, array6, 0, 1, 8);
								if (flag10)
								{
									byte[] array7 = new byte[16];
									Array.Copy(array6, 9, array7, 0, 16);
									Guid customerId = new Guid(array7);
									int licenseMode = BitConverter.ToInt32(array6, 25);
									int checkInterval = BitConverter.ToInt32(array6, 29);
									// The previous session is disposed before it is replaced, so a
									// single session holds the remote channel.
									bool flag11 = AppLicenseProvider.OnlineLicenseSession.Instance != null;
									if (flag11)
									{
										AppLicenseProvider.OnlineLicenseSession.Instance.Dispose();
									}
									AppLicenseProvider.OnlineLicenseSession.Instance = new AppLicenseProvider.OnlineLicenseSession(nonce, bytes, customerId, licenseMode, settings.Text03, checkInterval, messages, service, channelFactory);
									// The refresh timer is given to the new session, which
									// OnProcessExit later uses for its final refresh.
									AppLicenseProvider.OnlineLicenseSession.Instance.RefreshTimer = new System.Threading.Timer(new System.Threading.TimerCallback(AppLicenseProvider.OnlineLicenseSession.Instance.RefreshRemoteVerification), null, checkInterval * 1000, checkInterval * 1000);
									result = true;
								}
								else
								{
									action = SyncHelpers.ProtectionAction.KJFBBFJLCELFFMIAJCFFNJIMOAGGKMGGIDGH;
									bool flag12 = !silent;
									if (flag12)
									{
										AppLicenseProvider.ShowPrimaryMessageAndExit(messages);
									}
									result = false;
								}
							}
							else
							{
								action = SyncHelpers.ProtectionAction.KNODFBLGCPCCMGPBHDCDBOHFCBACLBCIBEIC;
								bool flag13 = !silent;
								if (flag13)
								{
									AppLicenseProvider.ShowSecondaryMessageAndExit(messages);
								}
								result = false;
							}
						}
						else
						{
							action = SyncHelpers.ProtectionAction.KJFBBFJLCELFFMIAJCFFNJIMOAGGKMGGIDGH;
							bool flag14 = !silent;
							if (flag14)
							{
								AppLicenseProvider.ShowPrimaryMessageAndExit(messages);
							}
							result = false;
						}
					}
				}
			}
			catch (Exception)
			{
				action = SyncHelpers.ProtectionAction.KJFBBFJLCELFFMIAJCFFNJIMOAGGKMGGIDGH;
				bool flag15 = !silent;
				if (flag15)
				{
					AppLicenseProvider.ShowPrimaryMessageAndExit(messages);
				}
				result = false;
			}
			return result;
		}

		/// <summary>
		/// Background worker entry that runs a forced license refresh.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void OnBackgroundWork(object sender, DoWorkEventArgs args)
		{
			AppLicenseProvider.RefreshLicense(true);
		}

		/// <summary>
		/// Without force, this runs only on the first call. It fills licenseHead, licenseMiddle,
		/// licenseTail and licensedTo either from the stored record or from values computed now,
		/// and in the computed case it writes them back through qp. Only an unforced refresh that
		/// loaded the values from the record starts the periodic timer.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void RefreshLicense(bool force)
		{
			// loaded is set before any work, so a failure below does not make a later unforced
			// call run again.
			bool flag = !AppLicenseProvider.loaded || force;
			if (flag)
			{
				AppLicenseProvider.loaded = true;
				string text = "";
				bool flag2 = false;
				AppLicenseProvider.LicenseRecord record = null;
				try
				{
					// The subkey name from ri feeds the registry read and the ql and qo calls.
					// Each may replace the record, so the order of these three calls decides which
					// source gets the final say.
					text = AppLicenseProvider.ri(false);
					AppLicenseProvider.LoadFromRegistryKey(ref record, null, text);
					AppLicenseProvider.ql(ref record, Type.GetTypeFromHandle(f.ReflectionResources.e53w34m968awCm9P85taUZe(33554511)), text);
					AppLicenseProvider.qo(ref record, null, text);
					// A forced refresh ignores the stored record and always recomputes the fields.
					bool flag3 = !force && record != null && record.um != null && record.um.Length > 0;
					if (flag3)
					{
						// The stored value has to split on backslashes into at least three
						// non-empty parts. Fewer parts, or a licensedTo value that is not Base64,
						// throws into the empty catch and leaves flag2 false, so the values are
						// recomputed.
						string[] array = record.um.Split(new char[] { '\\' }, StringSplitOptions.RemoveEmptyEntries);
						AppLicenseProvider.licenseHead = array[0].Trim();
						AppLicenseProvider.licenseMiddle = array[1].Trim();
						AppLicenseProvider.licenseTail = array[2].Trim();
						AppLicenseProvider.licensedTo = Encoding.Unicode.GetString(Convert.FromBase64String(record.un));
						flag2 = true;
					}
				}
				catch
				{
				}
				// When pg returns this exact value, the loaded values are discarded and
				// recomputed.
				bool flag4 = pg() == 1718264361;
				if (flag4)
				{
					flag2 = false;
				}
				bool flag5 = !flag2;
				if (flag5)
				{
					AppLicenseProvider.licenseHead = AppLicenseProvider.ra(true, true, true, true, true, true, false);
					AppLicenseProvider.licenseMiddle = AppLicenseProvider.re(true, true, true, true, true, true, false);
					AppLicenseProvider.licenseTail = AppLicenseProvider.rg(true, true, true, true, true, true, false);
					// The owner is the first non-empty value of configuredOwner, fallbackOwner and
					// defaultOwner. If all three are empty, licensedTo keeps whatever value it
					// already had.
					bool flag6 = AppLicenseProvider.configuredOwner != null && AppLicenseProvider.configuredOwner.Length > 0;
					if (flag6)
					{
						AppLicenseProvider.licensedTo = AppLicenseProvider.configuredOwner;
					}
					else
					{
						bool flag7 = AppLicenseProvider.fallbackOwner != null && AppLicenseProvider.fallbackOwner.Length > 0;
						if (flag7)
						{
							AppLicenseProvider.licensedTo = AppLicenseProvider.fallbackOwner;
						}
						else
						{
							bool flag8 = AppLicenseProvider.defaultOwner != null && AppLicenseProvider.defaultOwner.Length > 0;
							if (flag8)
							{
								AppLicenseProvider.licensedTo = AppLicenseProvider.defaultOwner;
							}
						}
					}
					// A new record is created only when no source supplied one; otherwise the
					// loaded record is updated, so its other fields carry over.
					bool flag9 = record == null;
					if (flag9)
					{
						record = new AppLicenseProvider.LicenseRecord();
					}
					// The three parts are joined with the lc(896) separator, and the owner is
					// stored as Base64 of its UTF-16 bytes, which is the form the read path above
					// decodes.
					record.um = AppLicenseProvider.licenseHead + Resources.CryptoFactory.lc(896) + AppLicenseProvider.licenseMiddle + Resources.CryptoFactory.lc(896) + AppLicenseProvider.licenseTail;
					record.un = Convert.ToBase64String(Encoding.Unicode.GetBytes(AppLicenseProvider.licensedTo));
					AppLicenseProvider.qp(ref record, Type.GetTypeFromHandle(f.ReflectionResources.e53w34m968awCm9P85taUZe(33554511)), false, text);
				}
				bool flag10 = false;
				object lockObject = null;
				try
				{
					// The Monitor.Enter overload with a ref bool sets flag10 only once the lock is
					// held, so the finally block releases it only when it was taken.
					System.Threading.Monitor.Enter(lockObject = AppLicenseProvider.syncRoot, ref flag10);
					bool flag11 = !force;
					if (flag11)
					{
						// The 500 ms timer and the HostContext handler are set up at most once,
						// guarded by timerStarted under syncRoot.
						bool flag12 = flag2 && !AppLicenseProvider.timerStarted;
						if (flag12)
						{
							AppLicenseProvider.timerStarted = true;
							AppLicenseProvider.PeriodicValidationHost.ExpiryTimer = new System.Threading.Timer(new System.Threading.TimerCallback(AppLicenseProvider.PeriodicValidationHost.EnsureLicenseCheck), null, 500, 500);
							SyncHelpers.HostContext.NCNCPABNEMAPCLGHAOHGDLDONCOFCJOMGNAP += new SyncHelpers.HostContext.ABJAIJENBCPDGCFFHNFNDKEELOILLNCFEPFF(AppLicenseProvider.UnhookRefreshHandler);
						}
					}
				}
				finally
				{
					bool flag13 = flag10;
					if (flag13)
					{
						System.Threading.Monitor.Exit(lockObject);
					}
				}
			}
		}

		/// <summary>
		/// Removes itself from the HostContext event the first time the event fires; hookRemoved
		/// makes later calls do nothing.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void UnhookRefreshHandler()
		{
			bool flag = !AppLicenseProvider.hookRemoved;
			if (flag)
			{
				AppLicenseProvider.hookRemoved = true;
				try
				{
					SyncHelpers.HostContext.NCNCPABNEMAPCLGHAOHGDLDONCOFCJOMGNAP -= new SyncHelpers.HostContext.ABJAIJENBCPDGCFFHNFNDKEELOILLNCFEPFF(AppLicenseProvider.UnhookRefreshHandler);
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Counts the mismatched 4-character groups between data.Text23 and a 29-character key made
		/// of six groups at offsets 0, 5, 10, 15, 20 and 25. A group is compared only when its flag
		/// is set, and Text23 must reach each offset it uses or Substring throws. Returns false
		/// when the count exceeds allowed or when the first key is not 29 characters long.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static bool HasEnoughMatches(int allowed, AppLicenseProvider.LicenseData data)
		{
			// The flags are passed to rg in one order but checked per group in another: Flag11
			// covers group 0, Flag10 group 1, Flag16 group 2, Flag17 group 3, Flag09 group 4 and
			// Flag12 group 5.
			string key = AppLicenseProvider.rg(data.Flag10, data.Flag16, data.Flag17, data.Flag09, data.Flag11, data.Flag12, true);
			bool flag = key.Length == 29;
			if (flag)
			{
				int num = 0;
				bool flag2 = data.Flag11 && data.Text23.Substring(0, 4) != key.Substring(0, 4);
				if (flag2)
				{
					num++;
				}
				bool flag3 = data.Flag10 && data.Text23.Substring(5, 4) != key.Substring(5, 4);
				if (flag3)
				{
					num++;
				}
				bool flag4 = data.Flag16 && data.Text23.Substring(10, 4) != key.Substring(10, 4);
				if (flag4)
				{
					num++;
				}
				bool flag5 = data.Flag17 && data.Text23.Substring(15, 4) != key.Substring(15, 4);
				if (flag5)
				{
					num++;
				}
				bool flag6 = data.Flag09 && data.Text23.Substring(20, 4) != key.Substring(20, 4);
				if (flag6)
				{
					num++;
				}
				bool flag7 = data.Flag12 && data.Text23.Substring(25, 4) != key.Substring(25, 4);
				if (flag7)
				{
					num++;
				}
				// When the mismatches exceed Number25, the count is redone against the key from
				// re, then against the key from ra. If one of those keys is not 29 characters
				// long, the previous count is kept.
				bool flag8 = data.Number25 - num < 0;
				if (flag8)
				{
					// Example: with Number25 of 1, rg misses groups 0 and 2 (count 2, and 1 - 2 <
					// 0), so re is tried; if it misses only group 3 the count becomes 1, and with
					// allowed 1 the method returns true.
					key = AppLicenseProvider.re(data.Flag10, data.Flag16, data.Flag17, data.Flag09, data.Flag11, data.Flag12, true);
					flag = (key.Length == 29);
					if (flag)
					{
						num = 0;
						bool flag9 = data.Flag11 && data.Text23.Substring(0, 4) != key.Substring(0, 4);
						if (flag9)
						{
							num++;
						}
						bool flag10 = data.Flag10 && data.Text23.Substring(5, 4) != key.Substring(5, 4);
						if (flag10)
						{
							num++;
						}
						bool flag11 = data.Flag16 && data.Text23.Substring(10, 4) != key.Substring(10, 4);
						if (flag11)
						{
							num++;
						}
						bool flag12 = data.Flag17 && data.Text23.Substring(15, 4) != key.Substring(15, 4);
						if (flag12)
						{
							num++;
						}
						bool flag13 = data.Flag09 && data.Text23.Substring(20, 4) != key.Substring(20, 4);
						if (flag13)
						{
							num++;
						}
						bool flag14 = data.Flag12 && data.Text23.Substring(25, 4) != key.Substring(25, 4);
						if (flag14)
						{
							num++;
						}
					}
					bool flag15 = data.Number25 - num < 0;
					if (flag15)
					{
						key = AppLicenseProvider.ra(data.Flag10, data.Flag16, data.Flag17, data.Flag09, data.Flag11, data.Flag12, true);
						flag = (key.Length == 29);
						if (flag)
						{
							num = 0;
							bool flag16 = data.Flag11 && data.Text23.Substring(0, 4) != key.Substring(0, 4);
							if (flag16)
							{
								num++;
							}
							bool flag17 = data.Flag10 && data.Text23.Substring(5, 4) != key.Substring(5, 4);
							if (flag17)
							{
								num++;
							}
							bool flag18 = data.Flag16 && data.Text23.Substring(10, 4) != key.Substring(10, 4);
							if (flag18)
							{
								num++;
							}
							bool flag19 = data.Flag17 && data.Text23.Substring(15, 4) != key.Substring(15, 4);
							if (flag19)
							{
								num++;
							}
							bool flag20 = data.Flag09 && data.Text23.Substring(20, 4) != key.Substring(20, 4);
							if (flag20)
							{
								num++;
							}
							bool flag21 = data.Flag12 && data.Text23.Substring(25, 4) != key.Substring(25, 4);
							if (flag21)
							{
								num++;
							}
						}
						bool flag22 = data.Number25 - num < 0;
						if (flag22)
						{
							key = AppLicenseProvider.rb();
							// As a last step, an exact match of the whole Text23 with rb's value
							// clears the count, unless that value equals lc(900).
							bool flag23 = data.Text23 == key && key != Resources.CryptoFactory.lc(900);
							if (flag23)
							{
								num = 0;
							}
						}
					}
				}
				// allowed is checked against whichever count survived the fallbacks, not against
				// the lowest count seen.
				bool flag24 = allowed - num < 0;
				if (flag24)
				{
					return false;
				}
			}
			else
			{
				// Only the length of the first, rg-based key can cause this early false.
				return false;
			}
			return true;
		}

		/// <summary>
		/// Reads the legacy subkey first and then the current one. Because a candidate replaces the
		/// record only when its ui is strictly greater, the legacy record wins a tie.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void LoadFromRegistry(ref AppLicenseProvider.LicenseRecord record, string basePath, bool includeLegacy)
		{
			bool flag = includeLegacy;
			if (flag)
			{
				AppLicenseProvider.LoadFromRegistryKey(ref record, basePath, AppLicenseProvider.LegacyRegistrySubKey);
			}
			AppLicenseProvider.LoadFromRegistryKey(ref record, basePath, AppLicenseProvider.RegistrySubKey);
		}

		/// <summary>
		/// Opens HKEY_CURRENT_USER read-only, decodes the value named by lc(904) with RegistryKey
		/// and RegistryIv, and keeps the candidate only if no record exists yet or if its ui is
		/// larger. Any error leaves record as it was.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void LoadFromRegistryKey(ref AppLicenseProvider.LicenseRecord record, string basePath, string subKey)
		{
			try
			{
				string value = AppLicenseProvider.MessageTokens.so;
				string value2 = AppLicenseProvider.MessageTokens.sq;
				string name = subKey + Resources.CryptoFactory.lc(896);
				Microsoft.Win32.RegistryKey registryKey = null;
				registryKey = Microsoft.Win32.Registry.CurrentUser;
				Microsoft.Win32.RegistryKey registryKey2 = null;
				// With no basePath, the path under MessageTokens.so is tried first, and the one
				// under MessageTokens.sq only when the first cannot be opened.
				bool flag2 = basePath == null;
				if (flag2)
				{
					registryKey2 = registryKey.OpenSubKey(value + name, false);
					bool flag3 = registryKey2 == null;
					if (flag3)
					{
						registryKey2 = registryKey.OpenSubKey(value2 + name, false);
					}
				}
				else
				{
					registryKey2 = registryKey.OpenSubKey(basePath + name, false);
				}
				bool flag4 = registryKey2 != null;
				if (flag4)
				{
					AppLicenseProvider.LicenseRecord candidate = new AppLicenseProvider.LicenseRecord();
					// A missing value or one that cannot be decoded throws here, before record is
					// touched.
					candidate.up((string)registryKey2.GetValue(Resources.CryptoFactory.lc(904)), AppLicenseProvider.RegistryKey, AppLicenseProvider.RegistryIv);
					bool flag5 = record == null;
					if (flag5)
					{
						record = candidate;
					}
					// A strictly greater ui replaces the record, so between equal records the one
					// read first is kept.
					bool flag6 = candidate.ui > record.ui;
					if (flag6)
					{
						record = candidate;
					}
				}
			}
			catch
			{
			}
		}
	}
}
