/*
 * Part of a license provider: it validates activation replies from a local transformer or a remote
 * NetTcp service, stores and reloads machine-bound key parts, and reacts to invalid or expired
 * licenses. ValidateLocalLicense and ValidateRemoteLicense each send a request carrying a fresh
 * random nonce and require the signed reply to echo it. On success they install a single static
 * checker with a periodic timer; on failure they set the ref status and, unless silent, call
 * HandleInvalidLicense or HandleExpiredLicense. RefreshLicenseState loads cached key parts or
 * recomputes and saves them, and starts a monitor timer once under syncRoot. A small four-word
 * xorshift-style generator shares its state fields across the Next* methods.
 */
using System.ComponentModel.Design;
using System.ComponentModel;
using System;
using System.Security.Cryptography;
using System.Timers;
using System.IO;
using System.Threading;
using System.Text;
using System.Diagnostics;
using System.ServiceModel;
using Timer = System.Threading.Timer;

namespace Licensing
{
	internal partial class CryptoLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// Tries the design-time type resolution service from the context first, then falls back to
		/// the assembly CodeBase, and then to the module path. Returns a directory, never a file
		/// path.
		/// </summary>
		internal static string GetAssemblyDirectory(LicenseContext context)
		{
			string result = null;
			if (context != null)
			{
				// The cast throws if the service returned is of another type. A null result simply
				// skips to the fallback path.
				ITypeResolutionService typeResolutionService = (ITypeResolutionService)context.GetService(Type.GetTypeFromHandle(Internal.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777374)));
				if (typeResolutionService != null)
				{
					result = Path.GetDirectoryName(typeResolutionService.GetPathOfAssembly(Type.GetTypeFromHandle(Internal.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554481)).Assembly.GetName()));
				}
			}
			if (result != null)
			{
				return result;
			}
			// Only used when the context gave no path. If CodeBase starts with the pg(244) prefix,
			// every occurrence of that prefix text is removed, not just the leading one. Otherwise
			// the module's FullyQualifiedName is used instead.
			result = Type.GetTypeFromHandle(Internal.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554481)).Assembly.CodeBase;
			if (result.StartsWith(App.Crypto.ResourceKeyLoader.pg(244)))
			{
				result = result.Replace(App.Crypto.ResourceKeyLoader.pg(244), "");
			}
			else
			{
				result = Type.GetTypeFromHandle(Internal.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554481)).Module.FullyQualifiedName;
			}
			return Path.GetDirectoryName(result);
		}

		/// <summary>
		/// Only the first state word comes from the seed; the other three are fixed constants. The
		/// bit buffer used by NextBit is not reset, so any bits left over from before still come
		/// out first.
		/// </summary>
		internal void SeedRandom(int seed)
		{
			this.randomStateA = (uint)seed;
			this.randomStateB = 842502087U;
			this.randomStateC = 3579807591U;
			this.randomStateD = 273326509U;
		}

		/// <summary>
		/// Advances the shared state by one step and keeps the low 31 bits. A value of exactly
		/// 2147483647 is rejected and drawn again, so results range from 0 to 2147483646 inclusive.
		/// </summary>
		internal int NextInt()
		{
			uint temp = this.randomStateA ^ this.randomStateA << 11;
			this.randomStateA = this.randomStateB;
			this.randomStateB = this.randomStateC;
			this.randomStateC = this.randomStateD;
			this.randomStateD = (this.randomStateD ^ this.randomStateD >> 19 ^ (temp ^ temp >> 8));
			uint value = this.randomStateD & 2147483647U;
			if (value == 2147483647U)
			{
				return this.NextInt();
			}
			return (int)value;
		}

		/// <summary>
		/// Scales a 31-bit draw by 2^-31 to get a fraction in [0,1), then multiplies by maxValue.
		/// Example: maxValue 10 and a masked draw of 1073741824 give 0.5 * 10 = 5. A negative
		/// maxValue throws before the state moves. A maxValue of 0 returns 0 but still advances the
		/// state.
		/// </summary>
		internal int NextIntBelow(int maxValue)
		{
			if (maxValue < 0)
			{
				throw new Exception(App.Crypto.ResourceKeyLoader.pg(248) + maxValue.ToString() + App.Crypto.ResourceKeyLoader.pg(252));
			}
			uint temp = this.randomStateA ^ this.randomStateA << 11;
			this.randomStateA = this.randomStateB;
			this.randomStateB = this.randomStateC;
			this.randomStateC = this.randomStateD;
			return (int)(4.656612873077393E-10 * (double)((double)(2147483647 & (int)(this.randomStateD = (this.randomStateD ^ this.randomStateD >> 19 ^ (temp ^ temp >> 8)))) * (double)maxValue));
		}

		/// <summary>
		/// Any result outside [minValue, maxValue] is replaced with maxValue, so the caller always
		/// gets an in-range value.
		/// </summary>
		internal int NextIntInRange(int minValue, int maxValue)
		{
			int value = this.NextIntRangeCore(minValue, maxValue);
			if (value < minValue || value > maxValue)
			{
				return maxValue;
			}
			return value;
		}

		/// <summary>
		/// Throws when minValue exceeds maxValue. Otherwise the result is minValue plus a scaled
		/// fraction of the span, with maxValue itself excluded.
		/// </summary>
		private int NextIntRangeCore(int minValue, int maxValue)
		{
			if (minValue > maxValue)
			{
				throw new Exception(App.Crypto.ResourceKeyLoader.pg(256));
			}
			uint temp = this.randomStateA ^ this.randomStateA << 11;
			this.randomStateA = this.randomStateB;
			this.randomStateB = this.randomStateC;
			this.randomStateC = this.randomStateD;
			int range = maxValue - minValue;
			// A negative range means maxValue - minValue overflowed int. Example: min -2000000000
			// and max 2000000000 give a true span of 4e9. That case uses the full 32-bit draw
			// times 2^-32 and a span computed in double.
			if (range < 0)
			{
				return minValue + (int)(2.3283064365386963E-10 * (this.randomStateD = (this.randomStateD ^ this.randomStateD >> 19 ^ (temp ^ temp >> 8))) * ((double)maxValue - (double)minValue));
			}
			return minValue + (int)(4.656612873077393E-10 * (double)(2147483647 & (int)(this.randomStateD = (this.randomStateD ^ this.randomStateD >> 19 ^ (temp ^ temp >> 8)))) * (double)range);
		}

		/// <summary>
		/// Returns the 31-bit draw times 2^-31, which lies in [0,1).
		/// </summary>
		internal double NextDouble()
		{
			uint temp = this.randomStateA ^ this.randomStateA << 11;
			this.randomStateA = this.randomStateB;
			this.randomStateB = this.randomStateC;
			this.randomStateC = this.randomStateD;
			return 4.656612873077393E-10 * (double)(2147483647 & (int)(this.randomStateD = (this.randomStateD ^ this.randomStateD >> 19 ^ (temp ^ temp >> 8))));
		}

		/// <summary>
		/// Works on local copies of the four state words and writes them back at the end. Each word
		/// is emitted low byte first.
		/// </summary>
		internal void FillRandomBytes(byte[] buffer)
		{
			uint x = this.randomStateA;
			uint y = this.randomStateB;
			uint z = this.randomStateC;
			uint w = this.randomStateD;
			int i = 0;
			// The loop fills whole 4-byte groups. Example: a 10-byte buffer gets bytes 0 to 7 here
			// and bytes 8 and 9 from one extra word below. An empty buffer never enters the loop
			// or the tail, so the state is unchanged.
			while (i < buffer.Length - 3)
			{
				uint t = x ^ x << 11;
				x = y;
				y = z;
				z = w;
				w ^= w >> 19 ^ (t ^ t >> 8);
				buffer[i++] = (byte)w;
				buffer[i++] = (byte)(w >> 8);
				buffer[i++] = (byte)(w >> 16);
				buffer[i++] = (byte)(w >> 24);
			}
			// One more word is generated for the 1 to 3 trailing bytes; its unused high bytes are
			// discarded.
			if (i < buffer.Length)
			{
				uint t = x ^ x << 11;
				x = y;
				y = z;
				z = w;
				w ^= w >> 19 ^ (t ^ t >> 8);
				buffer[i++] = (byte)w;
				if (i < buffer.Length)
				{
					buffer[i++] = (byte)(w >> 8);
					if (i < buffer.Length)
					{
						buffer[i++] = (byte)(w >> 16);
						if (i < buffer.Length)
						{
							buffer[i] = (byte)(w >> 24);
						}
					}
				}
			}
			this.randomStateA = x;
			this.randomStateB = y;
			this.randomStateC = z;
			this.randomStateD = w;
		}

		/// <summary>
		/// Returns the full 32-bit state word, so every uint value is possible.
		/// </summary>
		internal uint NextUInt()
		{
			uint temp = this.randomStateA ^ this.randomStateA << 11;
			this.randomStateA = this.randomStateB;
			this.randomStateB = this.randomStateC;
			this.randomStateC = this.randomStateD;
			return this.randomStateD = (this.randomStateD ^ this.randomStateD >> 19 ^ (temp ^ temp >> 8));
		}

		/// <summary>
		/// Unlike NextInt, this keeps 2147483647 as a possible result. The range is 0 to
		/// int.MaxValue inclusive.
		/// </summary>
		internal int NextPositiveInt()
		{
			uint temp = this.randomStateA ^ this.randomStateA << 11;
			this.randomStateA = this.randomStateB;
			this.randomStateB = this.randomStateC;
			this.randomStateC = this.randomStateD;
			return 2147483647 & (int)(this.randomStateD = (this.randomStateD ^ this.randomStateD >> 19 ^ (temp ^ temp >> 8)));
		}

		/// <summary>
		/// Hands out one bit at a time from a buffered 32-bit word. True means the bit is zero.
		/// </summary>
		internal bool NextBit()
		{
			// When the mask has reached bit 0, a new word is drawn and its top bit is returned.
			// The next 31 calls shift the mask down through the remaining bits.
			if (this.randomBitMask == 1U)
			{
				uint temp = this.randomStateA ^ this.randomStateA << 11;
				this.randomStateA = this.randomStateB;
				this.randomStateB = this.randomStateC;
				this.randomStateC = this.randomStateD;
				this.randomBitBuffer = (this.randomStateD = (this.randomStateD ^ this.randomStateD >> 19 ^ (temp ^ temp >> 8)));
				this.randomBitMask = 2147483648U;
				return (this.randomBitBuffer & this.randomBitMask) == 0U;
			}
			return (this.randomBitBuffer & (this.randomBitMask >>= 1)) == 0U;
		}

		/// <summary>
		/// Timer callback. FileTime units are 100 ns, so 10000000 is one second. If this tick
		/// arrives less than one second after the last recorded one, the process is terminated with
		/// exit code 1. Otherwise the current time becomes the new reference.
		/// </summary>
		private static void OnClockCheckElapsed(object sender, ElapsedEventArgs args)
		{
			if (Math.Abs(DateTime.Now.ToFileTimeUtc() - CryptoLicenseProvider.lastCheckTime.ToFileTimeUtc()) < 10000000L)
			{
				CryptoLicenseProvider.TerminateProcess(CryptoLicenseProvider.GetCurrentProcess(), 1);
			}
			CryptoLicenseProvider.lastCheckTime = DateTime.Now;
		}

		/// <summary>
		/// Compares count bytes at the given offsets. It returns false, rather than throwing, when
		/// either range runs past its array's end. A count of 0 returns true.
		/// </summary>
		private static bool ArraySegmentEquals(byte[] first, byte[] second, int firstOffset, int secondOffset, int count)
		{
			if (firstOffset + count > first.Length || secondOffset + count > second.Length)
			{
				return false;
			}
			for (int i = 0; i < count; i++)
			{
				if (first[firstOffset + i] != second[secondOffset + i])
				{
					return false;
				}
			}
			return true;
		}

		/// <summary>
		/// The message and window steps run only for legacy settings. Termination depends only on
		/// AllowModify, so it also happens when IsLegacy is false.
		/// </summary>
		private static void HandleInvalidLicense(CryptoLicenseProvider.LicenseSettings settings)
		{
			if (settings.IsLegacy)
			{
				string message = settings.WebsiteUrl;
				if (settings.AllowModify)
				{
					// The reminder timer starts after initialDelay and repeats every 30000 ms.
					// Assigning the static field replaces any earlier reminder timer.
					if (CryptoLicenseProvider.heartbeatEnabled)
					{
						CryptoLicenseProvider.ExpiryReminder.ReminderTimer = new Timer(new TimerCallback(new CryptoLicenseProvider.ExpiryReminder().OnReminderTick), null, CryptoLicenseProvider.initialDelay, 30000);
					}
					try
					{
						// Disabling the main window is best effort. A missing window handle or a
						// failed call is ignored.
						CryptoLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
					}
					catch
					{
					}
				}
				CryptoLicenseProvider.ShowMessage(message);
			}
			// This runs after ShowMessage returns. Errors from termination are swallowed so the
			// handler itself never throws.
			if (settings.AllowModify)
			{
				try
				{
					CryptoLicenseProvider.TerminateProcess(CryptoLicenseProvider.GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Mirrors HandleInvalidLicense but is gated by AllowPreview and shows ProductNotes.
		/// Termination again depends only on AllowModify.
		/// </summary>
		private static void HandleExpiredLicense(CryptoLicenseProvider.LicenseSettings settings)
		{
			if (settings.AllowPreview)
			{
				string message = settings.ProductNotes;
				if (settings.AllowModify)
				{
					if (CryptoLicenseProvider.heartbeatEnabled)
					{
						CryptoLicenseProvider.ExpiryReminder.ReminderTimer = new Timer(new TimerCallback(new CryptoLicenseProvider.ExpiryReminder().OnReminderTick), null, CryptoLicenseProvider.initialDelay, 30000);
					}
					try
					{
						CryptoLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
					}
					catch
					{
					}
				}
				CryptoLicenseProvider.ShowMessage(message);
			}
			if (settings.AllowModify)
			{
				try
				{
					CryptoLicenseProvider.TerminateProcess(CryptoLicenseProvider.GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Returns true only after a reply is decrypted, accepted by settings.abw and found to echo
		/// this call's nonce. The ref status is left untouched on success. Every failure sets
		/// status, calls a handler unless silent, and returns false. Any exception is treated as
		/// Invalid.
		/// </summary>
		internal static bool ValidateLocalLicense(byte[] key, byte[] iv, byte[] payload, CryptoLicenseProvider.LicenseSettings serverSettings, CryptoLicenseProvider.LicenseSettings settings, ref SecureStorage.ActivationStatus status, bool silent)
		{
			bool result;
			try
			{
				// A fresh 8-byte nonce is drawn for every call. The reply must echo it, which ties
				// that reply to this request. The same bytes are also passed on as ulPost.
				RandomNumberGenerator random = RandomNumberGenerator.Create();
				byte[] nonce = new byte[8];
				random.GetBytes(nonce);
				ulong ulPost = BitConverter.ToUInt64(nonce, 0);
				byte[] machineBytes = Encoding.Unicode.GetBytes(CryptoLicenseProvider.vi(true, true, true, true, true, true, true));
				byte[] lengthBytes = BitConverter.GetBytes(payload.Length);
				// Layout: byte 0 is 0, bytes 1 to 8 hold the nonce, byte 9 the machine-code
				// length, bytes 10 to 13 the payload length, and then the machine bytes and the
				// payload. Example: a 10-character code (20 UTF-16 bytes) and a 5-byte payload
				// give 14 + 20 + 5 = 39 bytes.
				byte[] request = new byte[14 + machineBytes.Length + payload.Length];
				request[0] = 0;
				Array.Copy(nonce, 0, request, 1, 8);
				// Convert.ToByte throws OverflowException above 255 bytes, which is more than 127
				// characters. The catch below turns that into Invalid.
				request[9] = Convert.ToByte(machineBytes.Length);
				Array.Copy(lengthBytes, 0, request, 10, 4);
				Array.Copy(machineBytes, 0, request, 14, machineBytes.Length);
				Array.Copy(payload, 0, request, 14 + machineBytes.Length, payload.Length);
				CryptoLicenseProvider.BlobTransformer transformer = new CryptoLicenseProvider.BlobTransformer(serverSettings.CustomerName);
				byte[] response = transformer.ActivateBytes(request);
				// A leading byte of 1 in the raw reply means expired, and it is checked before any
				// decryption.
				if (response != null && response.Length > 0 && response[0] == 1)
				{
					status = SecureStorage.ActivationStatus.Expired;
					if (!silent)
					{
						CryptoLicenseProvider.HandleExpiredLicense(settings);
					}
					result = false;
				}
				else
				{
					if (response != null && response.Length != 0)
					{
						byte[] decrypted = new byte[0];
						SymmetricAlgorithm symmetricAlgorithm = App.Crypto.ResourceKeyLoader.pc();
						symmetricAlgorithm.Mode = CipherMode.CBC;
						// The reply is CBC-decrypted with the caller's key and IV. A padding or
						// length error in FlushFinalBlock ends up in the catch and counts as
						// Invalid.
						ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(key, iv);
						MemoryStream memoryStream = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
						cryptoStream.Write(response, 0, response.Length);
						cryptoStream.FlushFinalBlock();
						decrypted = memoryStream.ToArray();
						memoryStream.Close();
						cryptoStream.Close();
						if (settings.abw(decrypted))
						{
							MemoryStream dataStream = new MemoryStream(decrypted);
							BinaryReader binaryReader = new BinaryReader(dataStream);
							dataStream.Position = 0L;
							// The decrypted data is an Int32 signature length, the signature, and
							// then the body, which is everything that remains.
							byte[] signature = binaryReader.ReadBytes(binaryReader.ReadInt32());
							byte[] body = binaryReader.ReadBytes((int)((long)decrypted.Length - 4L - (long)signature.Length));
							binaryReader.Close();
							// A body whose first byte is not 0, or an empty body, is reported as
							// Expired rather than Invalid.
							if (body.Length > 0 && body[0] == 0)
							{
								if (CryptoLicenseProvider.ArraySegmentEquals(nonce, body, 0, 1, 8))
								{
									byte[] guidBytes = new byte[16];
									// Body offsets: 1 to 8 are the echoed nonce, 9 to 24 a GUID,
									// 25 startIn, and 29 the interval in seconds. A body shorter
									// than 33 bytes throws and becomes Invalid.
									Array.Copy(body, 9, guidBytes, 0, 16);
									Guid guid = new Guid(guidBytes);
									int startIn = BitConverter.ToInt32(body, 25);
									int interval = BitConverter.ToInt32(body, 29);
									if (CryptoLicenseProvider.LicenseValidator.Current != null)
									{
										// The previous validator's timer is disposed before
										// replacement, so only one periodic check stays active.
										CryptoLicenseProvider.LicenseValidator.Current.DisposeTimer();
									}
									CryptoLicenseProvider.LicenseValidator.Current = new CryptoLicenseProvider.LicenseValidator(ulPost, machineBytes, guid, startIn, serverSettings.CustomerName, interval, settings);
									// The timer first fires after one interval and then repeats
									// each interval, both converted from seconds to milliseconds.
									CryptoLicenseProvider.LicenseValidator.Current.timer = new Timer(new TimerCallback(CryptoLicenseProvider.LicenseValidator.Current.CheckExpiry), null, interval * 1000, interval * 1000);
									result = true;
								}
								else
								{
									status = SecureStorage.ActivationStatus.Invalid;
									if (!silent)
									{
										CryptoLicenseProvider.HandleInvalidLicense(settings);
									}
									result = false;
								}
							}
							else
							{
								status = SecureStorage.ActivationStatus.Expired;
								if (!silent)
								{
									CryptoLicenseProvider.HandleExpiredLicense(settings);
								}
								result = false;
							}
						}
						else
						{
							status = SecureStorage.ActivationStatus.Invalid;
							if (!silent)
							{
								CryptoLicenseProvider.HandleInvalidLicense(settings);
							}
							result = false;
						}
					}
					else
					{
						status = SecureStorage.ActivationStatus.Invalid;
						if (!silent)
						{
							CryptoLicenseProvider.HandleInvalidLicense(settings);
						}
						result = false;
					}
				}
			}
			catch (Exception)
			{
				status = SecureStorage.ActivationStatus.Invalid;
				if (!silent)
				{
					CryptoLicenseProvider.HandleInvalidLicense(settings);
				}
				result = false;
			}
			return result;
		}

		/// <summary>
		/// Runs at process exit and makes a final CheckLicense(true) on the remote checker if one
		/// exists. Exceptions are swallowed because nothing can handle them during shutdown.
		/// </summary>
		private static void OnProcessExit(object sender, EventArgs args)
		{
			try
			{
				if (CryptoLicenseProvider.ChannelLicenseChecker.Instance != null)
				{
					CryptoLicenseProvider.ChannelLicenseChecker.Instance.CheckLicense(true);
				}
			}
			catch
			{
			}
		}

		/// <summary>
		/// Same contract as ValidateLocalLicense. The request goes over NetTcp to the URI in
		/// serverSettings.ProductName. The reply is checked by LicenseSettings.ValidateSignedData
		/// instead of being decrypted.
		/// </summary>
		internal static bool ValidateRemoteLicense(byte[] key, byte[] iv, CryptoLicenseProvider.LicenseSettings serverSettings, CryptoLicenseProvider.LicenseSettings settings, ref SecureStorage.ActivationStatus status, bool silent)
		{
			bool result;
			try
			{
				// The flag makes sure the exit handler is attached only once, however many times
				// validation runs.
				if (!CryptoLicenseProvider.exitHandlerAttached)
				{
					CryptoLicenseProvider.exitHandlerAttached = true;
					AppDomain.CurrentDomain.ProcessExit += new EventHandler(CryptoLicenseProvider.OnProcessExit);
				}
				RandomNumberGenerator random = RandomNumberGenerator.Create();
				byte[] nonce = new byte[8];
				random.GetBytes(nonce);
				ulong ulPost = BitConverter.ToUInt64(nonce, 0);
				byte[] machineBytes = Encoding.Unicode.GetBytes(CryptoLicenseProvider.vi(true, true, true, true, true, true, true));
				byte[] hostBytes = Encoding.Unicode.GetBytes(Environment.MachineName);
				// Layout: 0, the nonce in bytes 1 to 8, the machine length at 9, the machine bytes
				// from 10, then a host-name length byte and the UTF-16 host name. Example: 20
				// machine bytes and host "PC1" (6 bytes) give 11 + 20 + 6 = 37 bytes, with the
				// host length at 30.
				byte[] request = new byte[11 + machineBytes.Length + hostBytes.Length];
				request[0] = 0;
				Array.Copy(nonce, 0, request, 1, 8);
				request[9] = Convert.ToByte(machineBytes.Length);
				Array.Copy(machineBytes, 0, request, 10, machineBytes.Length);
				request[10 + machineBytes.Length] = Convert.ToByte(hostBytes.Length);
				Array.Copy(hostBytes, 0, request, 11 + machineBytes.Length, hostBytes.Length);
				// new Uri throws on a malformed ProductName. That exception, like a failed
				// connection, is caught and reported as Invalid.
				EndpointAddress remoteAddress = new EndpointAddress(new Uri(serverSettings.ProductName), new System.ServiceModel.Channels.AddressHeader[0]);
				ChannelFactory<IByteTransformService> channelFactory = new ChannelFactory<IByteTransformService>(new NetTcpBinding(), remoteAddress);
				IByteTransformService service = channelFactory.CreateChannel();
				byte[] response = service.Process(request);
				if (response != null && response.Length > 0 && response[0] == 1)
				{
					status = SecureStorage.ActivationStatus.Expired;
					if (!silent)
					{
						CryptoLicenseProvider.HandleExpiredLicense(settings);
					}
					result = false;
				}
				else
				{
					if (response != null && response.Length != 0)
					{
						byte[] signedData = response;
						if (CryptoLicenseProvider.LicenseSettings.ValidateSignedData(signedData))
						{
							MemoryStream memoryStream = new MemoryStream(signedData);
							BinaryReader binaryReader = new BinaryReader(memoryStream);
							memoryStream.Position = 0L;
							byte[] signature = binaryReader.ReadBytes(binaryReader.ReadInt32());
							byte[] body = binaryReader.ReadBytes((int)((long)signedData.Length - 4L - (long)signature.Length));
							binaryReader.Close();
							if (body.Length > 0 && body[0] == 0)
							{
								if (CryptoLicenseProvider.ArraySegmentEquals(nonce, body, 0, 1, 8))
								{
									byte[] guidBytes = new byte[16];
									Array.Copy(body, 9, guidBytes, 0, 16);
									Guid guid = new Guid(guidBytes);
									int startIn = BitConverter.ToInt32(body, 25);
									int interval = BitConverter.ToInt32(body, 29);
									if (CryptoLicenseProvider.ChannelLicenseChecker.Instance != null)
									{
										CryptoLicenseProvider.ChannelLicenseChecker.Instance.ReleaseTimer();
									}
									// The new checker receives the open service and channel
									// factory for its later periodic checks. The old checker's
									// timer is released first.
									CryptoLicenseProvider.ChannelLicenseChecker.Instance = new CryptoLicenseProvider.ChannelLicenseChecker(ulPost, machineBytes, guid, startIn, serverSettings.ProductName, interval, settings, service, channelFactory);
									CryptoLicenseProvider.ChannelLicenseChecker.Instance.timer = new Timer(new TimerCallback(CryptoLicenseProvider.ChannelLicenseChecker.Instance.CheckLicense), null, interval * 1000, interval * 1000);
									result = true;
								}
								else
								{
									status = SecureStorage.ActivationStatus.Invalid;
									if (!silent)
									{
										CryptoLicenseProvider.HandleInvalidLicense(settings);
									}
									result = false;
								}
							}
							else
							{
								status = SecureStorage.ActivationStatus.Expired;
								if (!silent)
								{
									CryptoLicenseProvider.HandleExpiredLicense(settings);
								}
								result = false;
							}
						}
						else
						{
							status = SecureStorage.ActivationStatus.Invalid;
							if (!silent)
							{
								CryptoLicenseProvider.HandleInvalidLicense(settings);
							}
							result = false;
						}
					}
					else
					{
						status = SecureStorage.ActivationStatus.Invalid;
						if (!silent)
						{
							CryptoLicenseProvider.HandleInvalidLicense(settings);
						}
						result = false;
					}
				}
			}
			catch (Exception)
			{
				status = SecureStorage.ActivationStatus.Invalid;
				if (!silent)
				{
					CryptoLicenseProvider.HandleInvalidLicense(settings);
				}
				result = false;
			}
			return result;
		}

		/// <summary>
		/// BackgroundWorker DoWork handler. It always forces a refresh, so stored key parts are
		/// recomputed rather than reused.
		/// </summary>
		private static void OnBackgroundWorkRun(object sender, DoWorkEventArgs args)
		{
			CryptoLicenseProvider.RefreshLicenseState(true);
		}

		/// <summary>
		/// The initialized flag is set before any work, so later non-forced calls do nothing. The
		/// three loaders run in order on the same data reference, each keyed by version.
		/// </summary>
		internal static void RefreshLicenseState(bool force)
		{
			if (!CryptoLicenseProvider.initialized || force)
			{
				CryptoLicenseProvider.initialized = true;
				string version = "";
				bool loaded = false;
				CryptoLicenseProvider.LicenseData data = null;
				try
				{
					version = CryptoLicenseProvider.BuildLicenseKey(false);
					CryptoLicenseProvider.LoadFromRegistry(ref data, null, version);
					CryptoLicenseProvider.LoadFromFileSystem(ref data, Type.GetTypeFromHandle(Internal.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554489)), version);
					CryptoLicenseProvider.LoadFromCommonAppData(ref data, null, version);
					// Cached parts are used only on a non-forced call with a non-empty stored
					// string. Fewer than three parts, or bad base64, throws. The catch then leaves
					// loaded false, and every part is recomputed below.
					if (!force && data != null && data.yo != null && data.yo.Length > 0)
					{
						string[] parts = data.yo.Split(new char[]
						{
							'\\'
						}, StringSplitOptions.RemoveEmptyEntries);
						CryptoLicenseProvider.keyPartOne = parts[0].Trim();
						CryptoLicenseProvider.keyPartTwo = parts[1].Trim();
						CryptoLicenseProvider.keyPartThree = parts[2].Trim();
						CryptoLicenseProvider.CachedMachineCode = Encoding.Unicode.GetString(Convert.FromBase64String(data.yp));
						loaded = true;
					}
				}
				catch
				{
				}
				// Even a successful read is discarded when ti() returns 1718264361.
				if (CryptoLicenseProvider.ti() == 1718264361)
				{
					loaded = false;
				}
				if (!loaded)
				{
					// The three parts are recomputed. CachedMachineCode takes the first non-empty
					// of BoardSerial, userLicensePath and BiosSerial. If all are empty, it keeps
					// its previous value.
					CryptoLicenseProvider.keyPartOne = CryptoLicenseProvider.vc(true, true, true, true, true, true, false);
					CryptoLicenseProvider.keyPartTwo = CryptoLicenseProvider.vg(true, true, true, true, true, true, false);
					CryptoLicenseProvider.keyPartThree = CryptoLicenseProvider.vi(true, true, true, true, true, true, false);
					if (CryptoLicenseProvider.BoardSerial != null && CryptoLicenseProvider.BoardSerial.Length > 0)
					{
						CryptoLicenseProvider.CachedMachineCode = CryptoLicenseProvider.BoardSerial;
					}
					else if (CryptoLicenseProvider.userLicensePath != null && CryptoLicenseProvider.userLicensePath.Length > 0)
					{
						CryptoLicenseProvider.CachedMachineCode = CryptoLicenseProvider.userLicensePath;
					}
					else if (CryptoLicenseProvider.BiosSerial != null && CryptoLicenseProvider.BiosSerial.Length > 0)
					{
						CryptoLicenseProvider.CachedMachineCode = CryptoLicenseProvider.BiosSerial;
					}
					if (data == null)
					{
						data = new CryptoLicenseProvider.LicenseData();
					}
					// The parts are joined with the pg(260) separator. The machine code is stored
					// as base64 of its UTF-16 bytes, which matches how it is decoded on load.
					data.yo = string.Concat(new string[]
					{
						CryptoLicenseProvider.keyPartOne,
						App.Crypto.ResourceKeyLoader.pg(260),
						CryptoLicenseProvider.keyPartTwo,
						App.Crypto.ResourceKeyLoader.pg(260),
						CryptoLicenseProvider.keyPartThree
					});
					data.yp = Convert.ToBase64String(Encoding.Unicode.GetBytes(CryptoLicenseProvider.CachedMachineCode));
					CryptoLicenseProvider.SaveLicense(ref data, Type.GetTypeFromHandle(Internal.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554489)), false, version);
				}
				bool lockTaken = false;
				try
				{
					// The lock guards monitorStarted. The lockTaken pattern releases the lock only
					// if it was actually acquired.
					Monitor.Enter(CryptoLicenseProvider.syncRoot, ref lockTaken);
					// The 500 ms monitor timer and the session-ending subscription start at most
					// once. They start only on a non-forced call that reused stored data.
					if (!force && loaded && !CryptoLicenseProvider.monitorStarted)
					{
						CryptoLicenseProvider.monitorStarted = true;
						CryptoLicenseProvider.LicenseTimerGuard.LicenseTimer = new Timer(new TimerCallback(CryptoLicenseProvider.LicenseTimerGuard.StartTimerOnce), null, 500, 500);
						SecureStorage.SessionEvents.NCNCPABNEMAPCLGHAOHGDLDONCOFCJOMGNAP += new SecureStorage.SessionEvents.SessionEndingHandler(CryptoLicenseProvider.UnsubscribeRefresh);
					}
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(CryptoLicenseProvider.syncRoot);
					}
				}
			}
		}

		/// <summary>
		/// Removes its own session-ending subscription once. The flag keeps later calls from trying
		/// again, and errors during removal are ignored.
		/// </summary>
		private static void UnsubscribeRefresh()
		{
			if (!CryptoLicenseProvider.exitHandlerRemoved)
			{
				CryptoLicenseProvider.exitHandlerRemoved = true;
				try
				{
					SecureStorage.SessionEvents.NCNCPABNEMAPCLGHAOHGDLDONCOFCJOMGNAP -= new SecureStorage.SessionEvents.SessionEndingHandler(CryptoLicenseProvider.UnsubscribeRefresh);
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Compares six 4-character groups of a 29-character code (offsets 0, 5, 10, 15, 20, 25)
		/// against settings.ExtraInfo. Only the groups whose flag is set are checked. The result is
		/// true when mismatches do not exceed tolerance.
		/// </summary>
		private static bool IsLicenseValid(int tolerance, CryptoLicenseProvider.LicenseSettings settings)
		{
			string code = CryptoLicenseProvider.vi(settings.HasExpiry, settings.IsFloating, settings.IsTimeLimited, settings.IsRevoked, settings.IsNetwork, settings.IsTeamLicense, true);
			// A first code of any length other than 29 fails at once. ExtraInfo shorter than a
			// checked group's end makes Substring throw, and this method does not catch that.
			if (code.Length == 29)
			{
				int mismatches = 0;
				if (settings.IsNetwork && settings.ExtraInfo.Substring(0, 4) != code.Substring(0, 4))
				{
					mismatches++;
				}
				if (settings.HasExpiry && settings.ExtraInfo.Substring(5, 4) != code.Substring(5, 4))
				{
					mismatches++;
				}
				if (settings.IsFloating && settings.ExtraInfo.Substring(10, 4) != code.Substring(10, 4))
				{
					mismatches++;
				}
				if (settings.IsTimeLimited && settings.ExtraInfo.Substring(15, 4) != code.Substring(15, 4))
				{
					mismatches++;
				}
				if (settings.IsRevoked && settings.ExtraInfo.Substring(20, 4) != code.Substring(20, 4))
				{
					mismatches++;
				}
				if (settings.IsTeamLicense && settings.ExtraInfo.Substring(25, 4) != code.Substring(25, 4))
				{
					mismatches++;
				}
				// If mismatches exceed Revision, vg and then vc are tried in turn. A replacement
				// code that is not 29 characters leaves the previous count in place. Example:
				// Revision 1 with two mismatching groups from vi moves on to vg; if vg matches
				// both, the count becomes 0.
				if (settings.Revision - mismatches < 0)
				{
					code = CryptoLicenseProvider.vg(settings.HasExpiry, settings.IsFloating, settings.IsTimeLimited, settings.IsRevoked, settings.IsNetwork, settings.IsTeamLicense, true);
					if (code.Length == 29)
					{
						mismatches = 0;
						if (settings.IsNetwork && settings.ExtraInfo.Substring(0, 4) != code.Substring(0, 4))
						{
							mismatches++;
						}
						if (settings.HasExpiry && settings.ExtraInfo.Substring(5, 4) != code.Substring(5, 4))
						{
							mismatches++;
						}
						if (settings.IsFloating && settings.ExtraInfo.Substring(10, 4) != code.Substring(10, 4))
						{
							mismatches++;
						}
						if (settings.IsTimeLimited && settings.ExtraInfo.Substring(15, 4) != code.Substring(15, 4))
						{
							mismatches++;
						}
						if (settings.IsRevoked && settings.ExtraInfo.Substring(20, 4) != code.Substring(20, 4))
						{
							mismatches++;
						}
						if (settings.IsTeamLicense && settings.ExtraInfo.Substring(25, 4) != code.Substring(25, 4))
						{
							mismatches++;
						}
					}
					if (settings.Revision - mismatches < 0)
					{
						code = CryptoLicenseProvider.vc(settings.HasExpiry, settings.IsFloating, settings.IsTimeLimited, settings.IsRevoked, settings.IsNetwork, settings.IsTeamLicense, true);
						if (code.Length == 29)
						{
							mismatches = 0;
							if (settings.IsNetwork && settings.ExtraInfo.Substring(0, 4) != code.Substring(0, 4))
							{
								mismatches++;
							}
							if (settings.HasExpiry && settings.ExtraInfo.Substring(5, 4) != code.Substring(5, 4))
							{
								mismatches++;
							}
							if (settings.IsFloating && settings.ExtraInfo.Substring(10, 4) != code.Substring(10, 4))
							{
								mismatches++;
							}
							if (settings.IsTimeLimited && settings.ExtraInfo.Substring(15, 4) != code.Substring(15, 4))
							{
								mismatches++;
							}
							if (settings.IsRevoked && settings.ExtraInfo.Substring(20, 4) != code.Substring(20, 4))
							{
								mismatches++;
							}
							if (settings.IsTeamLicense && settings.ExtraInfo.Substring(25, 4) != code.Substring(25, 4))
							{
								mismatches++;
							}
						}
						if (settings.Revision - mismatches < 0)
						{
							// Last resort: an exact whole-string match with vd() clears the count,
							// unless vd() returned the pg(264) text.
							code = CryptoLicenseProvider.vd();
							if (settings.ExtraInfo == code && code != App.Crypto.ResourceKeyLoader.pg(264))
							{
								mismatches = 0;
							}
						}
					}
				}
				// Example: tolerance 0 with one remaining mismatch gives -1, so the license is
				// rejected.
				if (tolerance - mismatches < 0)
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

		/// <summary>
		/// When includeMachine is set, loads the entry named by MachineCode first and then the one
		/// named by LicenseKey into the same data. The caller gets whatever the second load leaves.
		/// </summary>
		internal static void ReadLicenseData(ref CryptoLicenseProvider.LicenseData data, string path, bool includeMachine)
		{
			if (includeMachine)
			{
				CryptoLicenseProvider.LoadFromRegistry(ref data, path, CryptoLicenseProvider.MachineCode);
			}
			CryptoLicenseProvider.LoadFromRegistry(ref data, path, CryptoLicenseProvider.LicenseKey);
		}
	}
}
