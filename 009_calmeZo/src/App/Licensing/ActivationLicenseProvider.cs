/*
 * Locates the licensing assembly, runs a xorshift random generator whose four state words live in
 * instance fields, and activates a license against a remote service, either through
 * LicenseTransport or a WCF NetTcp channel. Both activation paths send a frame made of a type
 * byte, an 8-byte random nonce and a machine key. The reply must verify, parse, and echo the nonce
 * before a session object with a periodic refresh timer replaces the current one. RefreshLicense
 * loads stored key parts from the registry and disk, rebuilds and saves them when none are usable,
 * and starts a 500 ms timer once under a lock. IsLicenseValid compares 4-character groups of
 * generated codes against a settings value, trying tertiary, secondary and primary codes in turn.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography;
using System.ServiceModel;
using System.Text;
using System.Threading;
using Calculation;
using Embedded;

namespace App.Licensing
{
	internal partial class ActivationLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// Prefers the design-time ITypeResolutionService from the license context to find the
		/// assembly path. When that yields nothing, it uses the assembly CodeBase with a prefix
		/// stripped, or else the module's fully qualified name.
		/// </summary>
		internal static string GetAssemblyDirectory(LicenseContext context)
		{
			string path = null;
			if (context != null)
			{
				// At runtime the context may supply no resolver, so a null result falls through to
				// the CodeBase route below.
				ITypeResolutionService resolver = (ITypeResolutionService)context.GetService(typeof(ITypeResolutionService));
				if (resolver != null)
				{
					path = Path.GetDirectoryName(resolver.GetPathOfAssembly(typeof(ActivationLicenseProvider).Assembly.GetName()));
				}
			}
			if (path != null)
			{
				return path;
			}
			path = typeof(ActivationLicenseProvider).Assembly.CodeBase;
			// Only a CodeBase starting with this prefix is turned into a path by removing the
			// prefix; any other form uses the module's file name instead.
			if (path.StartsWith(ResourceDecryptor.GetString(68)))
			{
				path = path.Replace(ResourceDecryptor.GetString(68), "");
			}
			else
			{
				path = typeof(ActivationLicenseProvider).Module.FullyQualifiedName;
			}
			return Path.GetDirectoryName(path);
		}

		/// <summary>
		/// Only seedA depends on the argument and the other three words are fixed, so equal seeds
		/// always give equal sequences.
		/// </summary>
		internal void SeedGenerator(int seed)
		{

			//
			// Generate the inital values
			//

			seedA = (uint)seed;
			seedB = 842502087u;
			seedC = 3579807591u;
			seedD = 273326509u;

		}

		/// <summary>
		/// One xorshift step with shifts 11, 19 and 8, masked to 31 bits. The value int.MaxValue is
		/// rejected and the step repeated, so results lie in 0..int.MaxValue-1.
		/// </summary>
		internal int NextInt()
		{
			uint t = seedA ^ (seedA << 11);
			seedA = seedB; seedB = seedC; seedC = seedD;
			seedD = seedD ^ (seedD >> 19) ^ (t ^ (t >> 8));
			uint n = seedD & 0x7fffffff;
			if (n == 0x7fffffff) return NextInt();
			return (int)n;
		}

		/// <summary>
		/// Scales the 31-bit output by 2^-31, giving [0, maxValue). For example, with output 2^30
		/// and maxValue 10, the result is 0.5*10 = 5. A maxValue of 0 always returns 0, and a
		/// negative maxValue throws.
		/// </summary>
		internal int NextIntBelow(int maxValue)
		{
			if (maxValue < 0) { throw new Exception(ResourceDecryptor.GetString(72) + maxValue.ToString() + ResourceDecryptor.GetString(76)); }
			uint t = seedA ^ (seedA << 11);
			seedA = seedB; seedB = seedC; seedC = seedD;
			return (int)(4.656612873077393e-10 * (int.MaxValue & (int)(seedD = seedD ^ (seedD >> 19) ^ (t ^ (t >> 8)))) * maxValue);
		}

		/// <summary>
		/// Any result outside [minValue, maxValue] is replaced by maxValue, so callers always get a
		/// value within the inclusive bounds.
		/// </summary>
		internal int NextIntInRange(int minValue, int maxValue)
		{
			int returnValue = NextRangeUnchecked(minValue, maxValue);
			if (returnValue < minValue || returnValue > maxValue)
				return maxValue;
			return returnValue;
		}

		int NextRangeUnchecked(int minValue, int maxValue)
		{
			if (minValue > maxValue) { throw new Exception(ResourceDecryptor.GetString(80)); }
			uint t = seedA ^ (seedA << 11);
			seedA = seedB; seedB = seedC; seedC = seedD;
			// The int subtraction goes negative when the span exceeds int.MaxValue, for example
			// min -2e9 and max 2e9; that case takes the 32-bit branch below.
			int range = maxValue - minValue;
			if (range < 0)
			{
				// Scales the full 32-bit output by 2^-32 and multiplies by the span computed in
				// long. Example: min int.MinValue, max int.MaxValue, output 2^31 gives
				// 0.5*4294967295 = 2147483647.5, truncated to 2147483647, plus min gives -1.
				return (minValue + (int)(2.3283064365386963e-10 * (seedD = seedD ^ (seedD >> 19) ^ (t ^ (t >> 8))) * ((long)maxValue - (long)minValue)));
			}
			else
			{
				return (minValue + (int)(4.656612873077393e-10 * (int.MaxValue & (int)(seedD = seedD ^ (seedD >> 19) ^ (t ^ (t >> 8)))) * range));
			}
		}

		/// <summary>
		/// The 31-bit output times 2^-31 gives a double in [0, 1) with 31 bits of resolution.
		/// </summary>
		internal double NextDouble()
		{
			uint t = seedA ^ (seedA << 11);
			seedA = seedB; seedB = seedC; seedC = seedD;
			return 4.656612873077393e-10 * (int.MaxValue & (int)(seedD = seedD ^ (seedD >> 19) ^ (t ^ (t >> 8))));
		}

		/// <summary>
		/// Works on local copies of the state and writes them back at the end. Each step yields
		/// four bytes, low byte first. Example, length 6: last is 3, the loop fills bytes 0..3, and
		/// one more step fills bytes 4 and 5, dropping its upper two bytes. An empty buffer leaves
		/// the state untouched.
		/// </summary>
		internal void FillRandomBytes(byte[] buffer)
		{
			uint x = seedA, y = seedB, z = seedC, w = seedD;
			int i = 0;
			int last = buffer.Length - 3;
			for (; i < last; )
			{
				uint t = x ^ (x << 11);
				x = y; y = z; z = w;
				w = (w ^ (w >> 19)) ^ (t ^ (t >> 8));
				buffer[i++] = (byte)w;
				buffer[i++] = (byte)(w >> 8);
				buffer[i++] = (byte)(w >> 16);
				buffer[i++] = (byte)(w >> 24);
			}
			if (i < buffer.Length)
			{
				uint t = x ^ (x << 11);
				x = y; y = z; z = w;
				w = (w ^ (w >> 19)) ^ (t ^ (t >> 8));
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
			seedA = x; seedB = y; seedC = z; seedD = w;
		}

		/// <summary>
		/// Raw 32-bit xorshift output with no masking.
		/// </summary>
		internal uint NextUInt()
		{
			uint t = seedA ^ (seedA << 11);
			seedA = seedB; seedB = seedC; seedC = seedD;
			return seedD = seedD ^ (seedD >> 19) ^ (t ^ (t >> 8));
		}

		/// <summary>
		/// Clears the top bit, so unlike NextInt the value int.MaxValue can be returned.
		/// </summary>
		internal int NextPositiveInt()
		{
			uint t = seedA ^ (seedA << 11);
			seedA = seedB; seedB = seedC; seedC = seedD;
			return int.MaxValue & (int)(seedD = seedD ^ (seedD >> 19) ^ (t ^ (t >> 8)));
		}

		/// <summary>
		/// bitsRemaining is a one-bit mask moving down lastOutput. When it reaches 1, a fresh word
		/// is generated and the mask resets to the top bit, so all 32 bits of each word are handed
		/// out. The result is true when the tested bit is clear.
		/// </summary>
		internal bool NextBit()
		{
			if (bitsRemaining == 1)
			{
				uint t = seedA ^ (seedA << 11);
				seedA = seedB; seedB = seedC; seedC = seedD;
				lastOutput = seedD = seedD ^ (seedD >> 19) ^ (t ^ (t >> 8));
				bitsRemaining = 0x80000000;
				return ((lastOutput & bitsRemaining) == 0);
			}
			return ((lastOutput & (bitsRemaining >>= 1)) == 0);
		}

		void NoOperation()
		{
		}

		/// <summary>
		/// File times count 100 ns units, so comparing against TicksPerSecond means a tick arriving
		/// less than one second after the previous one ends the process with exit code 1.
		/// </summary>
		static void OnClockTampered(object sender, System.Timers.ElapsedEventArgs e)
		{
			if (Math.Abs(DateTime.Now.ToFileTimeUtc() - lastCheckTime.ToFileTimeUtc()) < TimeSpan.TicksPerSecond)
			{
				TerminateProcess(GetCurrentProcess(), 1);
			}
			lastCheckTime = DateTime.Now;
		}

		/// <summary>
		/// Returns false rather than throwing when either range runs past its array; a count of 0
		/// always matches.
		/// </summary>
		static bool MatchesAt(byte[] first, byte[] second, int firstOffset, int secondOffset, int count)
		{
			if (firstOffset + count > first.Length || secondOffset + count > second.Length) { return false; }
			for (int i = 0; i < count; i++)
			{
				if (first[firstOffset + i] != second[secondOffset + i]) { return false; }
			}
			return true;
		}

		// Not really eval, rather unable to contact registration server for some reason.
		static void HandleInvalidLicense(LicenseSettings settings)
		{
			// The message is shown only when IsGovernment is set, with text taken from Language.
			// With AllowPlugins set, a timer may be started (InitialDelay, then every 30 s) and
			// the main window disabled before the message box. Errors from disabling the window
			// are ignored.
			if (settings.IsGovernment)
			{
				string message = settings.Language;
				if (settings.AllowPlugins)
				{
					// Allow timer to close app if the message box isn't acted upon
					if (EnableTimers) { ExpiryNotifier.ExitTimer = new Timer(new ExpiryNotifier().OnTimer, null, InitialDelay, 30000); }
					try
					{
						EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
					}
					catch { }
				}
				ShowMessage(message);
			}

			// Runs after the message box returns and regardless of whether it was shown, so
			// AllowPlugins alone decides whether the process ends.
			if (settings.AllowPlugins)
			{
				try
				{
					TerminateProcess(GetCurrentProcess(), 1);
				}
				catch { }
			}
		}

		/// <summary>
		/// Same flow as HandleInvalidLicense, but gated by IsMultiLanguage with the text taken from
		/// Platform.
		/// </summary>
		static void HandleExpiredLicense(LicenseSettings settings)
		{
			if (settings.IsMultiLanguage)
			{
				string message = settings.Platform;
				if (settings.AllowPlugins)
				{
					// Allow timer to close app if the message box isn't acted upon
					if (EnableTimers) { ExpiryNotifier.ExitTimer = new Timer(new ExpiryNotifier().OnTimer, null, InitialDelay, 30000); }
					try
					{
						EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
					}
					catch { }
				}
				ShowMessage(message);
			}

			if (settings.AllowPlugins)
			{
				try
				{
					TerminateProcess(GetCurrentProcess(), 1);
				}
				catch { }
			}
		}

		/// <summary>
		/// Returns true only when the decrypted reply verifies, has message type 0 and echoes the 8
		/// random bytes. Any exception, including one from a malformed reply, is reported as
		/// LicenseInvalid.
		/// </summary>
		internal static bool TryActivate(byte[] key, byte[] iv, byte[] requestBody, LicenseSettings settings, LicenseSettings validationSettings, ref MessageCode messageCode, bool silent)
		{
			try
			{
				// A fresh nonce per attempt ties the reply to this request; it is compared again
				// when the reply is parsed.
				byte[] randomBytes = new byte[8];
				using (RandomNumberGenerator random = RandomNumberGenerator.Create())
				{
					random.GetBytes(randomBytes);
				}
				UInt64 nonce = BitConverter.ToUInt64(randomBytes, 0);
				// The UTF-16 machine key's byte length goes into one byte. Convert.ToByte throws
				// above 255, and the catch turns that into LicenseInvalid.
				byte[] machineNameVal = Encoding.Unicode.GetBytes(BuildTertiaryKey(true, true, true, true, true, true, true));
				byte[] reqLen = BitConverter.GetBytes(requestBody.Length);
				// Layout: type(1), nonce(8), key length(1), body length(4), key, body, so the
				// header totals 14 bytes. Example: a 58-byte key and 100-byte body give 172 bytes,
				// with the key at 14 and the body at 72.
				byte[] req = new byte[2 + 4 + 8 + machineNameVal.Length + requestBody.Length];

				//Then Message Type
				req[0] = 0;

				//Then random 8 bytes
				Array.Copy(randomBytes, 0, req, 0 + 1, 8);

				//Then Machine Name length
				req[0 + 1 + 8] = Convert.ToByte(machineNameVal.Length);

				//Then the length of the inner request body
				Array.Copy(reqLen, 0, req, 0 + 1 + 8 + 1, 4);

				//Then the machine name
				Array.Copy(machineNameVal, 0, req, 0 + 1 + 8 + 1 + 4, machineNameVal.Length);

				//Then the rest of the inner request body
				Array.Copy(requestBody, 0, req, 0 + 1 + 8 + 1 + 4 + machineNameVal.Length, requestBody.Length);

				LicenseTransport transport = new LicenseTransport(settings.ProductName);
				byte[] resp = transport.Send(req);
				// The expiry signal is read from the first byte of the raw reply before any
				// decryption is tried.
				if ((resp != null) && resp.Length > 0 && (resp[0] == 1))
				{
					messageCode = MessageCode.LicenseExpired;
					if (!silent) { HandleExpiredLicense(validationSettings); }
					return false;
				}

				if (resp == null || resp.Length == 0)
				{
					messageCode = MessageCode.LicenseInvalid;
					if (!silent) { HandleInvalidLicense(validationSettings); }
					return false;
				}

				byte[] resp2 = resp;

				byte[] respData;

				{
					byte[] encData = new byte[0];
					// Decrypts with CBC using the caller's key and IV. FlushFinalBlock throws on
					// bad padding, which ends in the catch as LicenseInvalid.
					SymmetricAlgorithm cr = ResourceDecryptor.CreateCipher();
					cr.Mode = CipherMode.CBC;
					ICryptoTransform decryptor = cr.CreateDecryptor(key, iv);
					MemoryStream ms = new MemoryStream();
					CryptoStream cs = new CryptoStream(ms, decryptor, CryptoStreamMode.Write);
					cs.Write(resp2, 0, resp2.Length);
					cs.FlushFinalBlock();
					encData = ms.ToArray();
					ms.Close();
					cs.Close();

					// Verification covers the whole decrypted payload before any field is parsed.
					if (validationSettings.VerifyData(encData))
					{
						using (MemoryStream stream = new MemoryStream(encData))
						using (BinaryReader reader = new BinaryReader(stream))
						{
							stream.Position = 0;

							// The payload is an Int32 length n, then n bytes of respData, then the
							// remainder as respBody. ReadBytes returns fewer bytes on short input
							// instead of throwing.
							int offset = reader.ReadInt32();

							respData = reader.ReadBytes(offset);
							byte[] respBody = reader.ReadBytes((int)(stream.Length - 4 - respData.Length));
							reader.Close();

							// Body layout: type 0, nonce echo at 1..8, 16-byte GUID at 9,
							// validatedOn at 25, expiryInSecs at 29. A body too short for these
							// throws into the catch. A nonzero type is reported as expired.
							if ((respBody.Length > 0) && respBody[0] == 0)
							{
								if (MatchesAt(randomBytes, respBody, 0, 0 + 1, 8))
								{
									byte[] machineCodeBytes = new byte[16];
									Array.Copy(respBody, 0 + 1 + 8, machineCodeBytes, 0, 16);
									Guid machineCode = new Guid(machineCodeBytes);
									int validatedOn = BitConverter.ToInt32(respBody, 0 + 1 + 8 + 16);
									int expiryInSecs = BitConverter.ToInt32(respBody, 0 + 1 + 8 + 16 + 4);

									// The previous session is closed first so that only one
									// session stays current.
									if (RemoteLicenseSession.Current != null)
									{
										RemoteLicenseSession.Current.Close();
									}

									RemoteLicenseSession.Current = new RemoteLicenseSession(
										nonce, machineNameVal, machineCode, validatedOn, settings.ProductName, expiryInSecs, validationSettings);

									// The timer first fires after expiryInSecs and then repeats at
									// that period; for example, 3600 seconds becomes 3,600,000 ms,
									// firing hourly.
									RemoteLicenseSession.Current.RefreshTimer =
										new Timer(RemoteLicenseSession.Current.OnRefresh, null,
										expiryInSecs * 1000, expiryInSecs * 1000);
									return true;
								}
								else
								{
									messageCode = MessageCode.LicenseInvalid;
									if (!silent) { HandleInvalidLicense(validationSettings); }
									return false;
								}
							}
							else
							{
								messageCode = MessageCode.LicenseExpired;
								if (!silent) { HandleExpiredLicense(validationSettings); }
								return false;
							}
						}
					}
					else
					{
						messageCode = MessageCode.LicenseInvalid;
						if (!silent) { HandleInvalidLicense(validationSettings); }
						return false;
					}
				}
			}
			catch (Exception)
			{
				messageCode = MessageCode.LicenseInvalid;
				if (!silent) { HandleInvalidLicense(validationSettings); }
				return false;
			}
		}

		/// <summary>
		/// Lets the current NetTcp session run one last refresh as the process ends; errors are
		/// ignored.
		/// </summary>
		static void OnProcessExit(object sender, EventArgs e)
		{
			try
			{
				NetTcpLicenseSession.Current?.OnRefresh(true);
			}
			catch
			{
			}
		}

		/// <summary>
		/// Follows TryActivate but registers a one-time exit hook, sends a second name, and carries
		/// no inner body. The endpoint comes from ProductCode, and the reply is checked with
		/// LicenseSettings.VerifyLicense without decryption. The session keeps the service channel
		/// and factory.
		/// </summary>
		internal static bool TryActivateOverNetTcp(byte[] key, byte[] iv, LicenseSettings settings, LicenseSettings validationSettings, ref MessageCode messageCode, bool silent)
		{

			try
			{
				if (hookRegistered == false)
				{
					hookRegistered = true;
					AppDomain.CurrentDomain.ProcessExit += OnProcessExit;
				}
				byte[] randomBytes = new byte[8];
				using (RandomNumberGenerator random = RandomNumberGenerator.Create())
				{
					random.GetBytes(randomBytes);
				}
				UInt64 nonce = BitConverter.ToUInt64(randomBytes, 0);
				byte[] machineNameVal = Encoding.Unicode.GetBytes(BuildTertiaryKey(true, true, true, true, true, true, true));
				byte[] machineNameVal2 = Encoding.Unicode.GetBytes(Environment.MachineName);
				// Layout: type, nonce, length1, name1, length2, name2. Example: 58 and 30 bytes
				// give 99 bytes, with the second length byte at 68 and the second name at 69.
				byte[] req = new byte[1 + 8 + 1 + machineNameVal.Length + 1 + machineNameVal2.Length];

				//Then Message Type
				req[0] = 0;

				//Then random 8 bytes
				Array.Copy(randomBytes, 0, req, 0 + 1, 8);

				//Then Machine Name length
				req[0 + 1 + 8] = Convert.ToByte(machineNameVal.Length);

				//Then the machine name
				Array.Copy(machineNameVal, 0, req, 0 + 1 + 8 + 1, machineNameVal.Length);

				//Then Machine Name length
				req[0 + 1 + 8 + 1 + machineNameVal.Length] = Convert.ToByte(machineNameVal2.Length);

				//Then the machine name
				Array.Copy(machineNameVal2, 0, req, 0 + 1 + 8 + 1 + machineNameVal.Length + 1, machineNameVal2.Length);

				// ProductCode must parse as an absolute URI; otherwise Uri throws and the catch
				// reports LicenseInvalid.
				EndpointAddress endpoint = new EndpointAddress(new Uri(settings.ProductCode));
				var factory = new ChannelFactory<IActivationService>(new NetTcpBinding(), endpoint);
				IActivationService service = factory.CreateChannel();

				byte[] resp = service.Validate(req);
				if ((resp != null) && resp.Length > 0 && (resp[0] == 1))
				{
					messageCode = MessageCode.LicenseExpired;
					if (!silent) { HandleExpiredLicense(validationSettings); }
					return false;
				}

				if (resp == null || resp.Length == 0)
				{
					messageCode = MessageCode.LicenseInvalid;
					if (!silent) { HandleInvalidLicense(validationSettings); }
					return false;
				}

				byte[] resp2 = resp;

				// The reply is verified as received, then parsed with the same length-prefixed
				// layout and body offsets as in TryActivate.
				if (LicenseSettings.VerifyLicense(resp2))
				{
					using (MemoryStream stream = new MemoryStream(resp2))
					using (BinaryReader reader = new BinaryReader(stream))
					{
						stream.Position = 0;

						int offset = reader.ReadInt32();

						byte[] respData = reader.ReadBytes(offset);
						byte[] respBody = reader.ReadBytes((int)(stream.Length - 4 - respData.Length));
						reader.Close();

						if ((respBody.Length > 0) && respBody[0] == 0)
						{
							if (MatchesAt(randomBytes, respBody, 0, 0 + 1, 8))
							{
								byte[] machineCodeBytes = new byte[16];
								Array.Copy(respBody, 0 + 1 + 8, machineCodeBytes, 0, 16);
								Guid machineCode = new Guid(machineCodeBytes);
								int validatedOn = BitConverter.ToInt32(respBody, 0 + 1 + 8 + 16);
								int expiryInSecs = BitConverter.ToInt32(respBody, 0 + 1 + 8 + 16 + 4);

								if (NetTcpLicenseSession.Current != null)
								{
									NetTcpLicenseSession.Current.Close();
								}

								// The service and factory are handed to the session so it can keep
								// using the open channel for refreshes.
								NetTcpLicenseSession.Current = new NetTcpLicenseSession(
									nonce, machineNameVal, machineCode, validatedOn, settings.ProductCode, expiryInSecs, validationSettings, service, factory);

								NetTcpLicenseSession.Current.RefreshTimer =
									new Timer(
								NetTcpLicenseSession.Current.OnRefresh, null,
								expiryInSecs * 1000, expiryInSecs * 1000);

								return true;
							}
							else
							{
								messageCode = MessageCode.LicenseInvalid;
								if (!silent) { HandleInvalidLicense(validationSettings); }
								return false;
							}
						}
						else
						{
							messageCode = MessageCode.LicenseExpired;
							if (!silent) { HandleExpiredLicense(validationSettings); }
							return false;
						}
					}
				}
				else
				{
					messageCode = MessageCode.LicenseInvalid;
					if (!silent) { HandleInvalidLicense(validationSettings); }
					return false;
				}

			}
			catch (Exception)
			{
				messageCode = MessageCode.LicenseInvalid;
				if (!silent) { HandleInvalidLicense(validationSettings); }
				return false;
			}
		}

		/// <summary>
		/// Background work always runs a forced refresh.
		/// </summary>
		static void OnBackgroundWork(object sender, DoWorkEventArgs e)
		{
			RefreshLicense(true);
		}

		/// <summary>
		/// Runs once unless forced. The registry, assembly/drive and common app data stores are
		/// read in that order, each given the current record by ref. A non-forced run reuses stored
		/// key parts; otherwise the parts are rebuilt from this machine and saved.
		/// </summary>
		internal static void RefreshLicense(bool force)
		{
			if (initialized == false || force == true)
			{
				initialized = true;
				string licenseKey = "";
				bool validKey = false;
				LicenseRecord actual = null;
				try
				{
					licenseKey = GenerateLicenseKey(false);
					ReadRegistryLicense(ref actual, null, licenseKey);
					LoadFromAssemblyAndDrives(ref actual, typeof(ActivationLicenseProvider), licenseKey);
					LoadFromCommonAppData(ref actual, null, licenseKey);

					if (force == false && actual != null && actual.KeyData != null && actual.KeyData.Length > 0)
					{
						string keyData = actual.KeyData;
						// KeyData must split into at least three parts; fewer throws
						// IndexOutOfRange, which the catch swallows, leaving validKey false so the
						// keys are rebuilt.
						string[] components = keyData.Split(new char[] { '\\' }, StringSplitOptions.RemoveEmptyEntries);
						cachedKeyPrimary = components[0].Trim();
						cachedKeySecondary = components[1].Trim();
						cachedKeyTertiary = components[2].Trim();
						cachedHardwareId = Encoding.Unicode.GetString(Convert.FromBase64String(actual.HardwareData));
						validKey = true;
					}
				}
				catch
				{
				}

				// When GetIntegrityValue returns this value, a successfully loaded key is still
				// discarded and rebuilt.
				if (GetIntegrityValue() == 1718264361)
				{
					validKey = false;
				}

				if (validKey == false)
				{
					// Hardware id is the first non-empty value among cachedBiosId,
					// organizationFallback and cachedDiskSerial; if all are empty, the previous
					// cachedHardwareId stays.
					cachedKeyPrimary = BuildPrimaryKey(true, true, true, true, true, true, false);
					cachedKeySecondary = BuildSecondaryKey(true, true, true, true, true, true, false);
					cachedKeyTertiary = BuildTertiaryKey(true, true, true, true, true, true, false);
					if (cachedBiosId != null && cachedBiosId.Length > 0)
					{
						cachedHardwareId = cachedBiosId;
					}
					else if (organizationFallback != null && organizationFallback.Length > 0)
					{
						cachedHardwareId = organizationFallback;
					}
					else if (cachedDiskSerial != null && cachedDiskSerial.Length > 0)
					{
						cachedHardwareId = cachedDiskSerial;
					}

					if (actual == null) { actual = new LicenseRecord(); }
					actual.KeyData = (cachedKeyPrimary + ResourceDecryptor.GetString(84) + cachedKeySecondary + ResourceDecryptor.GetString(84) + cachedKeyTertiary);
					actual.HardwareData = Convert.ToBase64String(Encoding.Unicode.GetBytes(cachedHardwareId));

					SaveLicense(ref actual, typeof(ActivationLicenseProvider), false, licenseKey);
				}

				// Monitor.Enter with a ref flag lets the finally block release the lock only if it
				// was actually taken.
				bool lockWasTaken = false;
				object lockObj = syncRoot;
				try
				{
					Monitor.Enter(lockObj, ref lockWasTaken);

					// The 500 ms timer starts only on a non-forced run that found a stored key,
					// and at most once; forced runs never start it.
					if (force == false)
					{
						if (validKey == true && !timerStarted)
						{
							timerStarted = true;
							RefreshScheduler.RefreshTimer = new Timer(
								RefreshScheduler.OnTick,
								null,
								500,
								500);
							ApplicationEvents.Shutdown += DetachRefreshHandler;
						}
					}
				}
				finally
				{
					if (lockWasTaken) Monitor.Exit(lockObj);
				}
			}
		}

		/// <summary>
		/// Removes itself from Shutdown on the first call; the flag turns later calls into no-ops.
		/// </summary>
		static void DetachRefreshHandler()
		{
			if (handlerDetached == false)
			{
				handlerDetached = true;
				try
				{

					ApplicationEvents.Shutdown -= DetachRefreshHandler;

				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Codes must be 29 characters: six 4-character groups at offsets 0, 5, 10, 15, 20 and 25.
		/// Only groups whose flag is set are compared against CustomerName. When MinorVersion is
		/// below the mismatch count, the next code is tried. The final result is true when
		/// mismatches do not exceed tolerance.
		/// </summary>
		static bool IsLicenseValid(int tolerance, LicenseSettings settings)
		{
			string code = BuildTertiaryKey(settings.AllowEdit, settings.AllowExport, settings.IsRevocable, settings.AllowPrint, settings.AllowSave, settings.AllowCopy, true);
			if (code.Length == 29)
			{
				int mismatchCount = 0;

				// CustomerName must reach past every enabled group, for example 29 characters when
				// AllowCopy is set; otherwise Substring throws to the caller.
				if (settings.AllowSave && settings.CustomerName.Substring(0, 4) != code.Substring(0, 4))
				{
					mismatchCount++;
				}
				if (settings.AllowEdit && settings.CustomerName.Substring(5, 4) != code.Substring(5, 4))
				{
					mismatchCount++;
				}
				if (settings.AllowExport && settings.CustomerName.Substring(10, 4) != code.Substring(10, 4))
				{
					mismatchCount++;
				}
				if (settings.IsRevocable && settings.CustomerName.Substring(15, 4) != code.Substring(15, 4))
				{
					mismatchCount++;
				}
				if (settings.AllowPrint && settings.CustomerName.Substring(20, 4) != code.Substring(20, 4))
				{
					mismatchCount++;
				}
				if (settings.AllowCopy && settings.CustomerName.Substring(25, 4) != code.Substring(25, 4))
				{
					mismatchCount++;
				}

				// Example: MinorVersion 1 and 2 mismatches gives 1-2 < 0, so the secondary code is
				// tried. If it misses only one group, the count becomes 1 and the search stops;
				// tolerance 1 then returns true.
				if (settings.MinorVersion - mismatchCount < 0)
				{
					code = BuildSecondaryKey(settings.AllowEdit, settings.AllowExport, settings.IsRevocable, settings.AllowPrint, settings.AllowSave, settings.AllowCopy, true);
					// A secondary code of another length leaves the tertiary count unchanged for
					// the checks that follow.
					if (code.Length == 29)
					{
						mismatchCount = 0;
						if (settings.AllowSave && settings.CustomerName.Substring(0, 4) != code.Substring(0, 4))
						{
							mismatchCount++;
						}
						if (settings.AllowEdit && settings.CustomerName.Substring(5, 4) != code.Substring(5, 4))
						{
							mismatchCount++;
						}
						if (settings.AllowExport && settings.CustomerName.Substring(10, 4) != code.Substring(10, 4))
						{
							mismatchCount++;
						}
						if (settings.IsRevocable && settings.CustomerName.Substring(15, 4) != code.Substring(15, 4))
						{
							mismatchCount++;
						}
						if (settings.AllowPrint && settings.CustomerName.Substring(20, 4) != code.Substring(20, 4))
						{
							mismatchCount++;
						}
						if (settings.AllowCopy && settings.CustomerName.Substring(25, 4) != code.Substring(25, 4))
						{
							mismatchCount++;
						}
					}
					if (settings.MinorVersion - mismatchCount < 0)
					{
						code = BuildPrimaryKey(settings.AllowEdit, settings.AllowExport, settings.IsRevocable, settings.AllowPrint, settings.AllowSave, settings.AllowCopy, true);
						if (code.Length == 29)
						{
							mismatchCount = 0;
							if (settings.AllowSave && settings.CustomerName.Substring(0, 4) != code.Substring(0, 4))
							{
								mismatchCount++;
							}
							if (settings.AllowEdit && settings.CustomerName.Substring(5, 4) != code.Substring(5, 4))
							{
								mismatchCount++;
							}
							if (settings.AllowExport && settings.CustomerName.Substring(10, 4) != code.Substring(10, 4))
							{
								mismatchCount++;
							}
							if (settings.IsRevocable && settings.CustomerName.Substring(15, 4) != code.Substring(15, 4))
							{
								mismatchCount++;
							}
							if (settings.AllowPrint && settings.CustomerName.Substring(20, 4) != code.Substring(20, 4))
							{
								mismatchCount++;
							}
							if (settings.AllowCopy && settings.CustomerName.Substring(25, 4) != code.Substring(25, 4))
							{
								mismatchCount++;
							}
						}
						if (settings.MinorVersion - mismatchCount < 0)
						{
							code = GetPrimaryTag();
							// An exact match with the primary tag clears all mismatches, but only
							// when the tag differs from this particular string.
							if (settings.CustomerName == code && code != ResourceDecryptor.GetString(88))
							{
								mismatchCount = 0;
							}
						}
					}
				}

				if (tolerance - mismatchCount < 0)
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
		/// Reads the backup name before the default. A loaded record replaces the current one only
		/// when its Version is strictly higher, so the backup wins ties.
		/// </summary>
		internal static void LoadRegistryLicense(ref LicenseRecord record, string registryRoot, bool includeBackup)
		{
			if (includeBackup)
			{
				ReadRegistryLicense(ref record, registryRoot, BackupFileName);
			}
			ReadRegistryLicense(ref record, registryRoot, DefaultFileName);
		}

		/// <summary>
		/// Reads only from HKEY_CURRENT_USER. With no registryRoot, the primary path is tried first
		/// and the legacy path is used only when that key is absent.
		/// </summary>
		internal static void ReadRegistryLicense(ref LicenseRecord record, string registryRoot, string fileName)
		{
			try
			{
				string primaryPath = LicenseStorageSettings.RegistryPath;
				string legacyPath = LicenseStorageSettings.LegacyRegistryPath;
				string subKey = fileName + ResourceDecryptor.GetString(84);

				Microsoft.Win32.RegistryKey root = null;
				root = Microsoft.Win32.Registry.CurrentUser;

				Microsoft.Win32.RegistryKey licenseKey = null;

				if (registryRoot == null)
				{
					licenseKey = root.OpenSubKey(primaryPath + subKey, false);
					if (licenseKey == null)
					{
						licenseKey = root.OpenSubKey(legacyPath + subKey, false);
					}
				}
				else
				{
					licenseKey = root.OpenSubKey(registryRoot + subKey, false);
				}

				if ((licenseKey != null))
				{
					LicenseRecord loaded = new LicenseRecord();
					// The stored value is decrypted with EncryptionKey and EncryptionIv. A Load
					// failure lands in the empty catch, leaving record unchanged.
					loaded.Load((string)licenseKey.GetValue(ResourceDecryptor.GetString(0)), EncryptionKey, EncryptionIv);
					// A null record takes the loaded one; the following Version comparison is then
					// equal, so no second replacement happens.
					if (record == null)
					{
						record = loaded;
					}
					if (loaded.Version > record.Version)
					{
						record = loaded;
					}
				}
			}
			catch
			{
			} // do nothing 
		}
	}
}
