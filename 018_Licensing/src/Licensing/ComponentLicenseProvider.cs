/*
 * Supplies a xorshift128-style pseudo-random generator over four shared 32-bit state words, and
 * the license check and startup logic of the provider. Both validators build a request of a fresh
 * 8-byte nonce, a composed key string and extra data, send it (through ActivationProxy, or over a
 * NetTcp WCF channel), and accept the reply only if its payload status byte is zero and it echoes
 * the nonce. Success replaces a static validator and starts a timer whose period comes from the
 * reply. InitializeLicense loads stored records from the registry and files, keeps the one with
 * the highest SerialNumber, and either restores cached keys from it or recomputes and saves them.
 * Failures set a LicenseStatus and, unless suppressed, show a message and may end the process,
 * depending on settings flags.
 */
using Microsoft.Win32;
using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Management;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Threading;
using App.Resources;
using Locking;

namespace Licensing
{
	internal partial class ComponentLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// Advances the generator one step and scales the low 31 bits of the new D word into [0,
		/// e). 4.656...E-10 is 1/2^31, so the fraction is in [0, 1): with e = 10 and masked D =
		/// 2^30 the result is 0.5 * 10 = 5. e = 0 always returns 0; a negative e throws with a
		/// message built from resource strings.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextInt(int e)
		{
			if (e < 0)
			{
				throw new Exception(KeyValidator.DecodeResourceString(28) + e.ToString() + KeyValidator.DecodeResourceString(32));
			}
			// One step moves B, C and D down into A, B and C and derives the new D from the old A
			// and old D; every generator method here repeats this update, so they all draw from
			// and advance one shared stream.
			uint num = this.rngStateA ^ this.rngStateA << 11;
			this.rngStateA = this.rngStateB;
			this.rngStateB = this.rngStateC;
			this.rngStateC = this.rngStateD;
			this.rngStateD = (this.rngStateD ^ this.rngStateD >> 19 ^ (num ^ num >> 8));
			return (int)((double)(4.6566128730773926E-10 * (double)(int.MaxValue & (int)this.rngStateD)) * (double)e);
		}
		/// <summary>
		/// Returns a value in [e, f] from NextRangeCore; any result outside that range is replaced
		/// by f.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextIntInRange(int e, int f)
		{
			int num = this.NextRangeCore(e, f);
			if (num < e || num > f)
			{
				return f;
			}
			return num;
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		private int NextRangeCore(int e, int f)
		{
			// e > f throws; e == f gives num2 = 0 and always returns e.
			if (e > f)
			{
				throw new Exception(KeyValidator.DecodeResourceString(36));
			}
			uint num = this.rngStateA ^ this.rngStateA << 11;
			this.rngStateA = this.rngStateB;
			this.rngStateB = this.rngStateC;
			this.rngStateC = this.rngStateD;
			this.rngStateD = (this.rngStateD ^ this.rngStateD >> 19 ^ (num ^ num >> 8));
			// f - e overflows int when the range is wider than int.MaxValue, e.g. e =
			// int.MinValue, f = int.MaxValue, which makes num2 negative and selects the wide path
			// below.
			int num2 = f - e;
			if (num2 < 0)
			{
				// Wide path: 2.328...E-10 is 1/2^32, so all 32 bits of D are used and multiplied
				// by the exact difference computed in long.
				return e + (int)(2.3283064365386963E-10 * (double)this.rngStateD * (double)((long)f - (long)e));
			}
			// Normal path: masked 31-bit D over 2^31 times num2, e.g. e = 5, f = 15, fraction 0.25
			// gives 5 + 2 = 7.
			return e + (int)(4.6566128730773926E-10 * (double)(int.MaxValue & (int)this.rngStateD) * (double)num2);
		}
		/// <summary>
		/// Returns the masked 31-bit D divided by 2^31, so the value lies in [0, 1).
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal double NextDouble()
		{
			uint num = this.rngStateA ^ this.rngStateA << 11;
			this.rngStateA = this.rngStateB;
			this.rngStateB = this.rngStateC;
			this.rngStateC = this.rngStateD;
			this.rngStateD = (this.rngStateD ^ this.rngStateD >> 19 ^ (num ^ num >> 8));
			return 4.6566128730773926E-10 * (double)(int.MaxValue & (int)this.rngStateD);
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal void FillRandomBytes(byte[] e)
		{
			// Works on local copies of the four state words and stores them back at the end, so
			// the shared stream continues exactly as if the steps had been taken one by one.
			uint num = this.rngStateA;
			uint num2 = this.rngStateB;
			uint num3 = this.rngStateC;
			uint num4 = this.rngStateD;
			int num5 = 0;
			// The loop runs only while at least four bytes remain, writing each new D
			// little-endian. For an empty array num6 is -3, neither the loop nor the tail runs,
			// and the state does not advance.
			int num6 = e.Length - 3;
			while (num5 < num6)
			{
				uint num7 = num ^ num << 11;
				num = num2;
				num2 = num3;
				num3 = num4;
				num4 ^= (num4 >> 19 ^ (num7 ^ num7 >> 8));
				e[num5++] = (byte)num4;
				e[num5++] = (byte)(num4 >> 8);
				e[num5++] = (byte)(num4 >> 16);
				e[num5++] = (byte)(num4 >> 24);
			}
			// One more step covers 1 to 3 leftover bytes; e.g. length 6 fills bytes 0-3 in the
			// loop and bytes 4-5 here, dropping the top two bytes of that word.
			if (num5 < e.Length)
			{
				uint num7 = num ^ num << 11;
				num = num2;
				num2 = num3;
				num3 = num4;
				num4 ^= (num4 >> 19 ^ (num7 ^ num7 >> 8));
				e[num5++] = (byte)num4;
				if (num5 < e.Length)
				{
					e[num5++] = (byte)(num4 >> 8);
					if (num5 < e.Length)
					{
						e[num5++] = (byte)(num4 >> 16);
						if (num5 < e.Length)
						{
							e[num5] = (byte)(num4 >> 24);
						}
					}
				}
			}
			this.rngStateA = num;
			this.rngStateB = num2;
			this.rngStateC = num3;
			this.rngStateD = num4;
		}
		/// <summary>
		/// Returns the full 32-bit new D word.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal uint NextUInt()
		{
			uint num = this.rngStateA ^ this.rngStateA << 11;
			this.rngStateA = this.rngStateB;
			this.rngStateB = this.rngStateC;
			this.rngStateC = this.rngStateD;
			return this.rngStateD = (this.rngStateD ^ this.rngStateD >> 19 ^ (num ^ num >> 8));
		}
		/// <summary>
		/// Clears the top bit of the new D, so the result is in [0, int.MaxValue].
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextNonNegativeInt()
		{
			uint num = this.rngStateA ^ this.rngStateA << 11;
			this.rngStateA = this.rngStateB;
			this.rngStateB = this.rngStateC;
			this.rngStateC = this.rngStateD;
			return int.MaxValue & (int)(this.rngStateD = (this.rngStateD ^ this.rngStateD >> 19 ^ (num ^ num >> 8)));
		}
		/// <summary>
		/// Hands out the bits of one cached word in rngStateE from high to low, with
		/// revisionCounter as a one-bit mask. After a refill the mask is 2^31; each later call
		/// shifts it right until the bit at mask 1 is tested, and the next call sees mask 1 and
		/// draws a new word, so each word yields 32 bits. Returns true when the tested bit is zero.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal bool NextBit()
		{
			if (this.revisionCounter == 1u)
			{
				uint num = this.rngStateA ^ this.rngStateA << 11;
				this.rngStateA = this.rngStateB;
				this.rngStateB = this.rngStateC;
				this.rngStateC = this.rngStateD;
				this.rngStateE = (this.rngStateD = (this.rngStateD ^ this.rngStateD >> 19 ^ (num ^ num >> 8)));
				this.revisionCounter = 2147483648u;
				return (this.rngStateE & this.revisionCounter) == 0u;
			}
			return (this.rngStateE & (this.revisionCounter >>= 1)) == 0u;
		}
		/// <summary>
		/// Timer Elapsed handler: if the current time is within one second (10,000,000 ticks of 100
		/// ns) of the time recorded on the previous tick, in either direction, the process is
		/// terminated with exit code 1; otherwise the current time is recorded.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void CheckClockRollback(object f, System.Timers.ElapsedEventArgs g)
		{
			if (Math.Abs(DateTime.Now.ToFileTimeUtc() - ComponentLicenseProvider.lastRefresh.ToFileTimeUtc()) < 10000000L)
			{
				ComponentLicenseProvider.TerminateProcess(ComponentLicenseProvider.GetCurrentProcess(), 1);
			}
			ComponentLicenseProvider.lastRefresh = DateTime.Now;
		}
		/// <summary>
		/// Compares g bytes of a starting at p2 with g bytes of c2 starting at f. Returns false
		/// when either range runs past its array, and true for g = 0 when both offsets are in
		/// range.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static bool MatchBytes(byte[] a, byte[] c2, int p2, int f, int g)
		{
			if (p2 + g > a.Length || f + g > c2.Length)
			{
				return false;
			}
			for (int i = 0; i < g; i++)
			{
				if (a[p2 + i] != c2[f + i])
				{
					return false;
				}
			}
			return true;
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void ShowPrimaryError(ComponentLicenseProvider.LicenseSettings f)
		{
			// Shows DocsUrl only when AllowRestore is set. With AllowRemoteDesktop also set, the
			// main window is disabled first and, in trial mode, a shutdown timer starts after
			// ErrorCode ms, repeating every 30 s.
			if (f.AllowRestore)
			{
				string msg = f.DocsUrl;
				if (f.AllowRemoteDesktop)
				{
					if (ComponentLicenseProvider.IsTrialMode)
					{
						// Storing the timer in a static field keeps a reference to it for as long
						// as the field holds it.
						ComponentLicenseProvider.TimerCallbackHandler.ShutdownTimer = new Timer(new TimerCallback(new ComponentLicenseProvider.TimerCallbackHandler().OnShutdownTimer), null, ComponentLicenseProvider.ErrorCode, 30000);
					}
					try
					{
						ComponentLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
					}
					catch
					{
					}
				}
				ComponentLicenseProvider.ShowMessage(msg);
			}
			// AllowRemoteDesktop terminates the process with code 1 whether or not a message was
			// shown; errors from EnableWindow and TerminateProcess are swallowed.
			if (f.AllowRemoteDesktop)
			{
				try
				{
					ComponentLicenseProvider.TerminateProcess(ComponentLicenseProvider.GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void ShowSecondaryError(ComponentLicenseProvider.LicenseSettings f)
		{
			// Same flow as ShowPrimaryError, but gated by AllowImportKeys and showing
			// ReleaseNotesUrl. The validators call it for Rejected outcomes and call
			// ShowPrimaryError for ValidationFailed ones.
			if (f.AllowImportKeys)
			{
				string vu = f.ReleaseNotesUrl;
				if (f.AllowRemoteDesktop)
				{
					if (ComponentLicenseProvider.IsTrialMode)
					{
						ComponentLicenseProvider.TimerCallbackHandler.ShutdownTimer = new Timer(new TimerCallback(new ComponentLicenseProvider.TimerCallbackHandler().OnShutdownTimer), null, ComponentLicenseProvider.ErrorCode, 30000);
					}
					try
					{
						ComponentLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
					}
					catch
					{
					}
				}
				ComponentLicenseProvider.ShowMessage(vu);
			}
			if (f.AllowRemoteDesktop)
			{
				try
				{
					ComponentLicenseProvider.TerminateProcess(ComponentLicenseProvider.GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static bool ValidateLocalLicense(byte[] s1, byte[] st, byte[] ct, ComponentLicenseProvider.LicenseSettings ch, ComponentLicenseProvider.LicenseSettings de, ref LicenseStatus df, bool ef)
		{
			// ef suppresses all error UI, leaving df as the only report. Every path returns false
			// except a fully checked reply, and any exception ends as ValidationFailed.
			try
			{
				RandomNumberGenerator random = RandomNumberGenerator.Create();
				byte[] array = new byte[8];
				random.GetBytes(array);
				ulong num = BitConverter.ToUInt64(array, 0);
				// The key string is composed with every flag set; its UTF-16 bytes go into the
				// request and are also handed to the new validator.
				byte[] bytes = Encoding.Unicode.GetBytes(ComponentLicenseProvider.ComposeLicenseKeyLegacy(true, true, true, true, true, true, true));
				byte[] bytes2 = BitConverter.GetBytes(ct.Length);
				// Request layout: byte 0 is 0, bytes 1-8 the nonce, byte 9 the key byte length,
				// bytes 10-13 the Int32 length of ct, then the key bytes, then ct. A 58-byte key
				// with 100 bytes of ct gives 14 + 58 + 100 = 172 bytes.
				byte[] array2 = new byte[14 + bytes.Length + ct.Length];
				array2[0] = 0;
				Array.Copy(array, 0, array2, 1, 8);
				// Convert.ToByte throws for keys longer than 255 bytes, which the catch turns into
				// ValidationFailed.
				array2[9] = Convert.ToByte(bytes.Length);
				Array.Copy(bytes2, 0, array2, 10, 4);
				Array.Copy(bytes, 0, array2, 14, bytes.Length);
				Array.Copy(ct, 0, array2, 14 + bytes.Length, ct.Length);
				ComponentLicenseProvider.ActivationProxy s = new ComponentLicenseProvider.ActivationProxy(ch.ProductEdition);
				byte[] array3 = s.Activate2(array2);
				// A raw reply whose first byte is 1 is rejected before any decryption; a null or
				// empty reply counts as a failed validation instead.
				if (array3 != null && array3.Length > 0 && array3[0] == 1)
				{
					df = LicenseStatus.Rejected;
					if (!ef)
					{
						ComponentLicenseProvider.ShowSecondaryError(de);
					}
					bool result = false;
					return result;
				}
				if (array3 == null || array3.Length == 0)
				{
					df = LicenseStatus.ValidationFailed;
					if (!ef)
					{
						ComponentLicenseProvider.ShowPrimaryError(de);
					}
					bool result = false;
					return result;
				}
				byte[] array4 = new byte[0];
				SymmetricAlgorithm symmetricAlgorithm = KeyValidator.CreateCipher();
				symmetricAlgorithm.Mode = CipherMode.CBC;
				// The reply is decrypted in CBC mode with s1 as key and st as IV; an exception
				// from a bad final block reaches the catch below.
				ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(s1, st);
				MemoryStream memoryStream = new MemoryStream();
				CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
				cryptoStream.Write(array3, 0, array3.Length);
				cryptoStream.FlushFinalBlock();
				array4 = memoryStream.ToArray();
				memoryStream.Close();
				cryptoStream.Close();
				// The decrypted blob must pass the settings' TryValidateBlob check before it is
				// parsed.
				if (de.TryValidateBlob(array4))
				{
					MemoryStream input = new MemoryStream(array4);
					BinaryReader binaryReader = new BinaryReader(input);
					binaryReader.BaseStream.Position = 0L;
					// Blob layout: an Int32 length, that many bytes, then the rest (total length
					// minus 4 minus that count) as the payload.
					byte[] a = binaryReader.ReadBytes(binaryReader.ReadInt32());
					byte[] array5 = binaryReader.ReadBytes((int)(binaryReader.BaseStream.Length - 4L - (long)a.Length));
					binaryReader.Close();
					if (array5.Length > 0 && array5[0] == 0)
					{
						// The payload must echo the request nonce at bytes 1-8, which ties the
						// reply to this particular request.
						if (ComponentLicenseProvider.MatchBytes(array, array5, 0, 1, 8))
						{
							byte[] array6 = new byte[16];
							Array.Copy(array5, 9, array6, 0, 16);
							Guid guid = new Guid(array6);
							// Bytes 9-24 form a GUID, 25-28 one Int32 and 29-32 the timer interval
							// in seconds; a payload shorter than 33 bytes throws and becomes
							// ValidationFailed.
							int num2 = BitConverter.ToInt32(array5, 25);
							int num3 = BitConverter.ToInt32(array5, 29);
							// The previous validator's timer is stopped before the static
							// reference is replaced.
							if (LicenseValidator2.Current != null)
							{
								LicenseValidator2.Current.StopTimer();
							}
							LicenseValidator2.Current = new LicenseValidator2(num, bytes, guid, num2, ch.ProductEdition, num3, de);
							// The interval is in seconds: 300 gives a first tick after 300,000 ms
							// and then one every 300,000 ms.
							LicenseValidator2.Current.ValidationTimer = new Timer(new TimerCallback(LicenseValidator2.Current.ValidateOnTimerTick), null, num3 * 1000, num3 * 1000);
							return true;
						}
						df = LicenseStatus.ValidationFailed;
						if (!ef)
						{
							ComponentLicenseProvider.ShowPrimaryError(de);
						}
						bool result = false;
						return result;
					}
					else
					{
						df = LicenseStatus.Rejected;
						if (!ef)
						{
							ComponentLicenseProvider.ShowSecondaryError(de);
						}
						bool result = false;
						return result;
					}
				}
				else
				{
					df = LicenseStatus.ValidationFailed;
					if (!ef)
					{
						ComponentLicenseProvider.ShowPrimaryError(de);
					}
					bool result = false;
					return result;
				}
			}
			catch (Exception)
			{
				// Any exception in the steps above, including network, crypto or parsing errors,
				// ends as ValidationFailed.
				df = LicenseStatus.ValidationFailed;
				if (!ef)
				{
					ComponentLicenseProvider.ShowPrimaryError(de);
				}
			}
			bool result2 = false;
			return result2;
		}
		/// <summary>
		/// Registered on ProcessExit by ValidateRemoteLicense; gives the current remote wrapper a
		/// final RenewLicense(true) call and ignores any error.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void OnProcessExit(object i, EventArgs j)
		{
			try
			{
				if (ActivationChannelWrapper.Current != null)
				{
					ActivationChannelWrapper.Current.RenewLicense(true);
				}
			}
			catch
			{
			}
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static bool ValidateRemoteLicense(byte[] s1, byte[] st, ComponentLicenseProvider.LicenseSettings ct, ComponentLicenseProvider.LicenseSettings ch, ref LicenseStatus de, bool df)
		{
			try
			{
				// The flag is set before the handler is attached, so repeated validations add the
				// exit handler only once per process.
				if (!ComponentLicenseProvider.hasCachedToken)
				{
					ComponentLicenseProvider.hasCachedToken = true;
					AppDomain currentDomain = AppDomain.CurrentDomain;
					EventHandler value = new EventHandler(ComponentLicenseProvider.OnProcessExit);
					currentDomain.ProcessExit += value;
				}
				RandomNumberGenerator random = RandomNumberGenerator.Create();
				byte[] array = new byte[8];
				random.GetBytes(array);
				ulong num = BitConverter.ToUInt64(array, 0);
				byte[] bytes = Encoding.Unicode.GetBytes(ComponentLicenseProvider.ComposeLicenseKeyLegacy(true, true, true, true, true, true, true));
				byte[] bytes2 = Encoding.Unicode.GetBytes(Environment.MachineName);
				// Request layout: byte 0 is 0, bytes 1-8 the nonce, byte 9 the key length, then
				// the key, one length byte, then the machine name in UTF-16. A 58-byte key and the
				// name "PC01" (8 bytes) give 77 bytes, with the name length at index 68.
				byte[] array2 = new byte[11 + bytes.Length + bytes2.Length];
				array2[0] = 0;
				Array.Copy(array, 0, array2, 1, 8);
				array2[9] = Convert.ToByte(bytes.Length);
				Array.Copy(bytes, 0, array2, 10, bytes.Length);
				int num2 = 10 + bytes.Length;
				array2[num2] = Convert.ToByte(bytes2.Length);
				Array.Copy(bytes2, 0, array2, 11 + bytes.Length, bytes2.Length);
				// ct.ProductName is parsed as the service URI; a malformed URI throws and ends as
				// ValidationFailed.
				EndpointAddress remoteAddress = new EndpointAddress(new Uri(ct.ProductName), new AddressHeader[0]);
				ChannelFactory<IBytesTransform> channelFactory = new ChannelFactory<IBytesTransform>(new NetTcpBinding(), remoteAddress);
				IBytesTransform channel = channelFactory.CreateChannel();
				byte[] array3 = channel.TransformBytes(array2);
				if (array3 != null && array3.Length > 0 && array3[0] == 1)
				{
					de = LicenseStatus.Rejected;
					if (!df)
					{
						ComponentLicenseProvider.ShowSecondaryError(ch);
					}
					bool result = false;
					return result;
				}
				if (array3 == null || array3.Length == 0)
				{
					de = LicenseStatus.ValidationFailed;
					if (!df)
					{
						ComponentLicenseProvider.ShowPrimaryError(ch);
					}
					bool result = false;
					return result;
				}
				byte[] array4 = array3;
				// Unlike the local path, the reply is not decrypted and is checked directly by
				// TryLoadLicenseData before the same length-prefixed parse.
				if (ComponentLicenseProvider.LicenseSettings.TryLoadLicenseData(array4))
				{
					MemoryStream input = new MemoryStream(array4);
					BinaryReader binaryReader = new BinaryReader(input);
					binaryReader.BaseStream.Position = 0L;
					byte[] a = binaryReader.ReadBytes(binaryReader.ReadInt32());
					byte[] array5 = binaryReader.ReadBytes((int)(binaryReader.BaseStream.Length - 4L - (long)a.Length));
					binaryReader.Close();
					if (array5.Length > 0 && array5[0] == 0)
					{
						if (ComponentLicenseProvider.MatchBytes(array, array5, 0, 1, 8))
						{
							byte[] array6 = new byte[16];
							Array.Copy(array5, 9, array6, 0, 16);
							Guid guid = new Guid(array6);
							int num3 = BitConverter.ToInt32(array5, 25);
							int num4 = BitConverter.ToInt32(array5, 29);
							// The channel and its factory are passed to the new wrapper, which
							// keeps them for renewals; the old wrapper's renew timer is stopped
							// first.
							if (ActivationChannelWrapper.Current != null)
							{
								ActivationChannelWrapper.Current.StopRenewTimer();
							}
							ActivationChannelWrapper.Current = new ActivationChannelWrapper(num, bytes, guid, num3, ct.ProductName, num4, ch, channel, channelFactory);
							// The renew period comes from payload bytes 29-32, in seconds.
							ActivationChannelWrapper.Current.RenewTimer = new Timer(new TimerCallback(ActivationChannelWrapper.Current.RenewLicense), null, num4 * 1000, num4 * 1000);
							return true;
						}
						de = LicenseStatus.ValidationFailed;
						if (!df)
						{
							ComponentLicenseProvider.ShowPrimaryError(ch);
						}
						bool result = false;
						return result;
					}
					else
					{
						de = LicenseStatus.Rejected;
						if (!df)
						{
							ComponentLicenseProvider.ShowSecondaryError(ch);
						}
						bool result = false;
						return result;
					}
				}
				else
				{
					de = LicenseStatus.ValidationFailed;
					if (!df)
					{
						ComponentLicenseProvider.ShowPrimaryError(ch);
					}
					bool result = false;
					return result;
				}
			}
			catch (Exception)
			{
				de = LicenseStatus.ValidationFailed;
				if (!df)
				{
					ComponentLicenseProvider.ShowPrimaryError(ch);
				}
			}
			bool result2 = false;
			return result2;
		}
		/// <summary>
		/// Background worker handler that forces a full reinitialization by passing true.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void RefreshLicenseWork(object l, DoWorkEventArgs m)
		{
			ComponentLicenseProvider.InitializeLicense(true);
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void InitializeLicense(bool f)
		{
			// Runs on the first call or whenever f forces it. A forced run never restores keys
			// from a stored record and never starts the check timer.
			if (!ComponentLicenseProvider.isLocked || f)
			{
				ComponentLicenseProvider.isLocked = true;
				string text = "";
				bool flag = false;
				ComponentLicenseProvider.LicenseData q = null;
				try
				{
					// Records from the registry, the files and the license file all feed q, and
					// each reader keeps the record with the higher SerialNumber.
					text = ComponentLicenseProvider.BuildMachineKey(false);
					ComponentLicenseProvider.ReadRegistryRecord(ref q, null, text);
					ComponentLicenseProvider.LoadLicenseFromFiles(ref q, typeof(ComponentLicenseProvider), text);
					ComponentLicenseProvider.ReadLicenseFile(ref q, null, text);
					// The stored Owner is split on backslashes into three keys and Notes is base64
					// UTF-16. Fewer than three parts or bad base64 throws before flag is set, so
					// the keys are recomputed below.
					if (!f && q != null && q.Owner != null && q.Owner.Length > 0)
					{
						string[] array = q.Owner.Split(new char[]
						{
							'\\'
						}, StringSplitOptions.RemoveEmptyEntries);
						ComponentLicenseProvider.CachedKeyPrimary = array[0].Trim();
						ComponentLicenseProvider.CachedKeySecondary = array[1].Trim();
						ComponentLicenseProvider.CachedKeyTertiary = array[2].Trim();
						ComponentLicenseProvider.cachedWmiId = Encoding.Unicode.GetString(Convert.FromBase64String(q.Notes));
						flag = true;
					}
				}
				catch
				{
				}
				// When ProbeValue returns this value, the restored record is discarded and the
				// keys are recomputed.
				if (ComponentLicenseProvider.ProbeValue() == 1718264361)
				{
					flag = false;
				}
				if (!flag)
				{
					ComponentLicenseProvider.CachedKeyPrimary = ComponentLicenseProvider.ComposeLicenseKey(true, true, true, true, true, true, false);
					ComponentLicenseProvider.CachedKeySecondary = ComponentLicenseProvider.ComposeLicenseKeyAlt(true, true, true, true, true, true, false);
					ComponentLicenseProvider.CachedKeyTertiary = ComponentLicenseProvider.ComposeLicenseKeyLegacy(true, true, true, true, true, true, false);
					// The stored identifier is the first non-empty of cachedCpuIds,
					// cachedAdapterMac2 and cachedDiskSerial; if all are empty, cachedWmiId keeps
					// its earlier value.
					if (ComponentLicenseProvider.cachedCpuIds != null && ComponentLicenseProvider.cachedCpuIds.Length > 0)
					{
						ComponentLicenseProvider.cachedWmiId = ComponentLicenseProvider.cachedCpuIds;
					}
					else if (ComponentLicenseProvider.cachedAdapterMac2 != null && ComponentLicenseProvider.cachedAdapterMac2.Length > 0)
					{
						ComponentLicenseProvider.cachedWmiId = ComponentLicenseProvider.cachedAdapterMac2;
					}
					else if (ComponentLicenseProvider.cachedDiskSerial != null && ComponentLicenseProvider.cachedDiskSerial.Length > 0)
					{
						ComponentLicenseProvider.cachedWmiId = ComponentLicenseProvider.cachedDiskSerial;
					}
					if (q == null)
					{
						q = new ComponentLicenseProvider.LicenseData();
					}
					// The keys are joined with resource string 40 as separator and saved, so a
					// later non-forced run can restore them instead of recomputing.
					q.Owner = ComponentLicenseProvider.CachedKeyPrimary + KeyValidator.DecodeResourceString(40) + ComponentLicenseProvider.CachedKeySecondary + KeyValidator.DecodeResourceString(40) + ComponentLicenseProvider.CachedKeyTertiary;
					q.Notes = Convert.ToBase64String(Encoding.Unicode.GetBytes(ComponentLicenseProvider.cachedWmiId));
					ComponentLicenseProvider.SaveLicense(ref q, typeof(ComponentLicenseProvider), false, text);
				}
				bool flag2 = false;
				try
				{
					// flag2 turns true only once the lock is taken, so the finally block exits
					// only a lock that is actually held.
					Monitor.Enter(ComponentLicenseProvider.contextLock, ref flag2);
					if (!f)
					{
						// isActivated makes this happen once: a 500 ms repeating check timer held
						// in a static field, plus a one-time SystemEvent hook.
						if (flag && !ComponentLicenseProvider.isActivated)
						{
							ComponentLicenseProvider.isActivated = true;
							ComponentLicenseProvider.LicenseTimerHolder.LicenseTimer = new Timer(new TimerCallback(LicenseTimerHolder.RunLicenseCheckOnce), null, 500, 500);
							LicenseCore.SystemEvent += new LicenseCore.SystemEventHandler(ComponentLicenseProvider.DetachRefreshHook);
						}
					}
				}
				finally
				{
					if (flag2)
					{
						Monitor.Exit(ComponentLicenseProvider.contextLock);
					}
				}
			}
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void DetachRefreshHook()
		{
			// Unsubscribes itself on the first SystemEvent; the removed delegate wraps the same
			// static method as the added one, so it matches. isDisposed makes this happen only
			// once.
			if (!ComponentLicenseProvider.isDisposed)
			{
				ComponentLicenseProvider.isDisposed = true;
				try
				{
					LicenseCore.SystemEvent -= new LicenseCore.SystemEventHandler(ComponentLicenseProvider.DetachRefreshHook);
				}
				catch
				{
				}
			}
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static bool IsSerialAcceptable(int e, ComponentLicenseProvider.LicenseSettings f)
		{
			// Counts mismatches between the stored key f.RegistryRoot and a composed 29-character
			// key, checking four-character groups at offsets 0, 5, 10, 15, 20 and 25, and only for
			// flags that are enabled. The group order differs from the argument order:
			// CheckOnStartup checks group 0, AllowTrial group 1 and so on. A RegistryRoot shorter
			// than 29 characters throws from Substring.
			string text = ComponentLicenseProvider.ComposeLicenseKeyLegacy(f.AllowTrial, f.AllowUpgrade, f.EnforceExpiry, f.FlagOption9, f.CheckOnStartup, f.CheckPeriodically, true);
			if (text.Length == 29)
			{
				int num = 0;
				if (f.CheckOnStartup && f.RegistryRoot.Substring(0, 4) != text.Substring(0, 4))
				{
					num++;
				}
				if (f.AllowTrial && f.RegistryRoot.Substring(5, 4) != text.Substring(5, 4))
				{
					num++;
				}
				if (f.AllowUpgrade && f.RegistryRoot.Substring(10, 4) != text.Substring(10, 4))
				{
					num++;
				}
				if (f.EnforceExpiry && f.RegistryRoot.Substring(15, 4) != text.Substring(15, 4))
				{
					num++;
				}
				if (f.FlagOption9 && f.RegistryRoot.Substring(20, 4) != text.Substring(20, 4))
				{
					num++;
				}
				if (f.CheckPeriodically && f.RegistryRoot.Substring(25, 4) != text.Substring(25, 4))
				{
					num++;
				}
				// When mismatches exceed the NumberOption25 tolerance, the alternative key and
				// then the primary key are tried; an Alt key that is not 29 long leaves the
				// previous count. Example: tolerance 1, legacy key off by 2, Alt off by 1, so the
				// search stops at 1.
				if (f.NumberOption25 - num < 0)
				{
					text = ComponentLicenseProvider.ComposeLicenseKeyAlt(f.AllowTrial, f.AllowUpgrade, f.EnforceExpiry, f.FlagOption9, f.CheckOnStartup, f.CheckPeriodically, true);
					if (text.Length == 29)
					{
						num = 0;
						if (f.CheckOnStartup && f.RegistryRoot.Substring(0, 4) != text.Substring(0, 4))
						{
							num++;
						}
						if (f.AllowTrial && f.RegistryRoot.Substring(5, 4) != text.Substring(5, 4))
						{
							num++;
						}
						if (f.AllowUpgrade && f.RegistryRoot.Substring(10, 4) != text.Substring(10, 4))
						{
							num++;
						}
						if (f.EnforceExpiry && f.RegistryRoot.Substring(15, 4) != text.Substring(15, 4))
						{
							num++;
						}
						if (f.FlagOption9 && f.RegistryRoot.Substring(20, 4) != text.Substring(20, 4))
						{
							num++;
						}
						if (f.CheckPeriodically && f.RegistryRoot.Substring(25, 4) != text.Substring(25, 4))
						{
							num++;
						}
					}
					if (f.NumberOption25 - num < 0)
					{
						text = ComponentLicenseProvider.ComposeLicenseKey(f.AllowTrial, f.AllowUpgrade, f.EnforceExpiry, f.FlagOption9, f.CheckOnStartup, f.CheckPeriodically, true);
						if (text.Length == 29)
						{
							num = 0;
							if (f.CheckOnStartup && f.RegistryRoot.Substring(0, 4) != text.Substring(0, 4))
							{
								num++;
							}
							if (f.AllowTrial && f.RegistryRoot.Substring(5, 4) != text.Substring(5, 4))
							{
								num++;
							}
							if (f.AllowUpgrade && f.RegistryRoot.Substring(10, 4) != text.Substring(10, 4))
							{
								num++;
							}
							if (f.EnforceExpiry && f.RegistryRoot.Substring(15, 4) != text.Substring(15, 4))
							{
								num++;
							}
							if (f.FlagOption9 && f.RegistryRoot.Substring(20, 4) != text.Substring(20, 4))
							{
								num++;
							}
							if (f.CheckPeriodically && f.RegistryRoot.Substring(25, 4) != text.Substring(25, 4))
							{
								num++;
							}
						}
						// As a last resort, an exact match with GetLicenseMarker, when it differs
						// from resource string 44, clears the count.
						if (f.NumberOption25 - num < 0)
						{
							text = ComponentLicenseProvider.GetLicenseMarker();
							if (f.RegistryRoot == text && text != KeyValidator.DecodeResourceString(44))
							{
								num = 0;
							}
						}
					}
				}
				// The final decision uses e, not the tolerance: with e = 1 and one mismatch the
				// result is true, with two it is false.
				if (e - num < 0)
				{
					return false;
				}
			}
			else
			{
				return false;
			}
			return true;
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void LoadLicenseFromRegistry(ref ComponentLicenseProvider.LicenseData f, string g, bool h)
		{
			// The DeviceKey record is read only when h is set, then the LastKey record; the higher
			// serial wins.
			if (h)
			{
				ComponentLicenseProvider.ReadRegistryRecord(ref f, g, ComponentLicenseProvider.DeviceKey);
			}
			ComponentLicenseProvider.ReadRegistryRecord(ref f, g, ComponentLicenseProvider.LastKey);
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void ReadRegistryRecord(ref ComponentLicenseProvider.LicenseData f, string g, string h)
		{
			try
			{
				string qv = ComponentLicenseProvider.SettingNames.ProductIdKey;
				string qx = ComponentLicenseProvider.SettingNames.CustomerEmailKey;
				// The subkey path is a prefix plus h plus the separator, under HKEY_CURRENT_USER.
				// With g null, the ProductIdKey prefix is tried first and CustomerEmailKey is the
				// fallback.
				string name = h + KeyValidator.DecodeResourceString(40);
				RegistryKey registryKey = null;
				registryKey = Registry.CurrentUser;
				RegistryKey registryKey2 = null;
				if (g == null)
				{
					registryKey2 = registryKey.OpenSubKey(qv + name, false);
					if (registryKey2 == null)
					{
						registryKey2 = registryKey.OpenSubKey(qx + name, false);
					}
				}
				else
				{
					registryKey2 = registryKey.OpenSubKey(g + name, false);
				}
				if (registryKey2 != null)
				{
					ComponentLicenseProvider.LicenseData q = new ComponentLicenseProvider.LicenseData();
					// The value named by resource string 48 is decrypted with KeyBuffer and
					// ProductKey; a missing value or a failed decrypt throws and leaves f
					// unchanged.
					q.DecryptAndParse((string)registryKey2.GetValue(KeyValidator.DecodeResourceString(48)), ComponentLicenseProvider.KeyBuffer, ComponentLicenseProvider.ProductKey);
					if (f == null)
					{
						f = q;
					}
					// On equal serials the earlier record stays, so the first source a caller
					// reads wins ties.
					if (q.SerialNumber > f.SerialNumber)
					{
						f = q;
					}
				}
			}
			catch
			{
			}
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void LoadLicenseFromFiles(ref ComponentLicenseProvider.LicenseData f, Type g, string h)
		{
			// The key text defaults to LastKey and is replaced only by a non-empty h.
			string text = ComponentLicenseProvider.LastKey;
			if (h != null && h.Length > 0)
			{
				text = h;
			}
			try
			{
				// The protected file is looked for in the directory of g's assembly, and only when
				// that assembly path is non-empty and exists.
				if (KeyValidator.GetAssemblyPath(g.Assembly).ToString().Length > 0 && File.Exists(KeyValidator.GetAssemblyPath(g.Assembly).ToString()))
				{
					ComponentLicenseProvider.LicenseData q = new ComponentLicenseProvider.LicenseData();
					string text2 = ComponentLicenseProvider.TryReadProtected(Path.GetDirectoryName(KeyValidator.GetAssemblyPath(g.Assembly).ToString()), text);
					if (text2 != null && text2.Length > 0)
					{
						q.DecryptAndParse(text2, ComponentLicenseProvider.KeyBuffer, ComponentLicenseProvider.ProductKey);
						if (f == null)
						{
							f = q;
						}
						if (q.SerialNumber > f.SerialNumber)
						{
							f = q;
						}
					}
				}
			}
			catch
			{
			}
			try
			{
				// Derives a value from the first UTF-8 byte of the key text: bytes up to 26 stay
				// as they are, larger bytes keep their low four bits, then 64 is added, giving 64
				// to 90. 'm' (109) becomes 13 + 64 = 77. Empty text throws, and the folder and
				// drive search is skipped.
				int num = Encoding.UTF8.GetBytes(text)[0];
				num &= 255;
				if (num > 26)
				{
					num &= 15;
				}
				num += 64;
				// The Personal folder is searched first, then every ready drive whose format and
				// type match resource strings 52 and 56. Each drive has its own try block, so one
				// failing drive does not stop the loop.
				ComponentLicenseProvider.LoadLicenseFromRoot(Environment.GetFolderPath(Environment.SpecialFolder.Personal), text, num, ref f);
				DriveInfo[] drives = DriveInfo.GetDrives();
				foreach (DriveInfo driveInfo in drives)
				{
					try
					{
						if (driveInfo.IsReady && driveInfo.DriveFormat == KeyValidator.DecodeResourceString(52) && driveInfo.DriveType.ToString().ToUpper() == KeyValidator.DecodeResourceString(56))
						{
							ComponentLicenseProvider.LoadLicenseFromRoot(driveInfo.Name, text, num, ref f);
						}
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
