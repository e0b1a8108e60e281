/*
 * Resolves the folder of the licensing assembly, runs a four-word xorshift generator, and carries
 * out license activation and revalidation. Offline and online activation each build a request
 * holding a fresh 8-byte random nonce and a Unicode key string, send it, read the reply's leading
 * byte, verify and parse the reply, and require the nonce to be echoed back before starting a
 * periodic check timer. A failure sets the caller's status and, unless silent, goes to
 * HandleFailure or HandleExpiredFailure, which may show a message, disable the main window and end
 * the process depending on flags in the state. RefreshLicenseState loads stored key strings or
 * rebuilds and writes them, and on the first non-forced load starts a guard timer under StateLock.
 * IsLicenseValid compares a stored 29-character key group by group against up to three computed
 * keys and counts the mismatches against a tolerance.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Security.Cryptography;
using System.IO;
using System.Security;
using System.Runtime.InteropServices;
using System.IO.Compression;
using System.Security.AccessControl;
using System.Text;
using System.Threading;
using System.Timers;
using System.ComponentModel.Design;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using App.Crypto;

namespace Licensing2
{
	internal partial class LicenseKeyProvider : LicenseProvider
    {
        /// <summary>
        /// Prefers the type resolution service from the license context, then falls back to the
        /// assembly's CodeBase, and uses the module's path only when CodeBase lacks the expected
        /// prefix. A null context skips the service lookup.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetLicenseDirectory(LicenseContext context)
        {
            string directory = null;
            if (context != null)
            {
                ITypeResolutionService resolver = (ITypeResolutionService)context.GetService(typeof(ITypeResolutionService));
                if (resolver != null)
                {
                    // A service that is present but gives no path leaves directory null, so the
                    // CodeBase fallback below still runs.
                    directory = Path.GetDirectoryName(resolver.GetPathOfAssembly(typeof(LicenseKeyProvider).Assembly.GetName()));
                }
            }
            if (directory != null)
            {
                return directory;
            }
            directory = typeof(LicenseKeyProvider).Assembly.CodeBase;
            // Only a CodeBase that starts with this prefix is used, with the prefix removed; any
            // other CodeBase is ignored in favour of the module path.
            if (directory.StartsWith(EmbeddedPayloadDecryptor.DecryptString(80)))
            {
                directory = directory.Replace(EmbeddedPayloadDecryptor.DecryptString(80), "");
            }
            else
            {
                directory = typeof(LicenseKeyProvider).Module.FullyQualifiedName;
            }
            return Path.GetDirectoryName(directory);
        }

        /// <summary>
        /// Only the first state word takes the seed, and the other three are fixed constants, so
        /// the same seed always replays the same sequence. Every Next* method and FillRandomBytes
        /// advance this shared state, so the order of calls changes all later outputs.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal void SeedRandom(int seed)
        {
            this.SeedA = (uint)seed;
            this.SeedB = 842502087U;
            this.SeedC = 3579807591U;
            this.SeedD = 273326509U;
        }

        /// <summary>
        /// One xorshift step: t = A ^ (A &lt;&lt; 11), the words shift down one place, and the new
        /// D = D ^ (D &gt;&gt; 19) ^ t ^ (t &gt;&gt; 8). The result is masked to 31 bits.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextRandomInt()
        {
            uint num = this.SeedA ^ this.SeedA << 11;
            this.SeedA = this.SeedB;
            this.SeedB = this.SeedC;
            this.SeedC = this.SeedD;
            this.SeedD = (this.SeedD ^ this.SeedD >> 19 ^ (num ^ num >> 8));
            uint value = this.SeedD & 2147483647U;
            // A masked value of int.MaxValue is discarded and another step is drawn, so results
            // fall in 0..int.MaxValue - 1 and each rejection uses up one extra state step.
            if (value == 2147483647U)
            {
                return this.NextRandomInt();
            }
            return (int)value;
        }

        /// <summary>
        /// Scales the 31-bit output by 2^-31 (4.656612873077393E-10) into [0, 1), multiplies by
        /// maxValue and truncates. Example: a masked value of 1073741824 gives 0.5, so maxValue 10
        /// returns 5. A maxValue of 0 always returns 0, but the state still advances.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextRandomBelow(int maxValue)
        {
            // The negative-maxValue check runs before the state is touched, so the exception
            // leaves the sequence unchanged.
            if (maxValue < 0)
            {
                throw new Exception(EmbeddedPayloadDecryptor.DecryptString(84) + maxValue.ToString() + EmbeddedPayloadDecryptor.DecryptString(88));
            }
            uint num = this.SeedA ^ this.SeedA << 11;
            this.SeedA = this.SeedB;
            this.SeedB = this.SeedC;
            this.SeedC = this.SeedD;
            return (int)(4.656612873077393E-10 * (int.MaxValue & (int)(this.SeedD = (this.SeedD ^ this.SeedD >> 19 ^ (num ^ num >> 8)))) * maxValue);
        }

        /// <summary>
        /// Any raw result outside [minValue, maxValue] is replaced by maxValue, so callers always
        /// get a value within the closed range.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextRandomInRange(int minValue, int maxValue)
        {
            int num = this.NextRandomRangeRaw(minValue, maxValue);
            if (num < minValue || num > maxValue)
            {
                return maxValue;
            }
            return num;
        }

        /// <summary>
        /// Returns minValue plus a fraction of the span. The state does not advance when minValue
        /// is greater than maxValue, because the exception comes first.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
		private int NextRandomRangeRaw(int minValue, int maxValue)
        {
            if (minValue > maxValue)
            {
                throw new Exception(EmbeddedPayloadDecryptor.DecryptString(92));
            }
            uint num = this.SeedA ^ this.SeedA << 11;
            this.SeedA = this.SeedB;
            this.SeedB = this.SeedC;
            this.SeedC = this.SeedD;
            // The int subtraction wraps when the span is larger than int.MaxValue. Example:
            // minValue int.MinValue and maxValue int.MaxValue give -1.
            int range = maxValue - minValue;
            if (range < 0)
            {
                // In the wrapped case the full 32-bit word is scaled by 2^-32
                // (2.3283064365386963E-10) and multiplied by the span computed in long, so the
                // whole range stays reachable.
                return minValue + (int)(2.3283064365386963E-10 * (this.SeedD = (this.SeedD ^ this.SeedD >> 19 ^ (num ^ num >> 8))) * ((long)maxValue - (long)minValue));
            }
            // Otherwise the same scaling as NextRandomBelow is used. Example: minValue 5, maxValue
            // 15 and fraction 0.5 give 5 + 5 = 10.
            return minValue + (int)(4.656612873077393E-10 * (int.MaxValue & (int)(this.SeedD = (this.SeedD ^ this.SeedD >> 19 ^ (num ^ num >> 8)))) * range);
        }

        /// <summary>
        /// Returns a value in [0, 1) with 31 bits of resolution, taken from the same step as
        /// NextRandomNonNegative.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal double NextRandomDouble()
        {
            uint num = this.SeedA ^ this.SeedA << 11;
            this.SeedA = this.SeedB;
            this.SeedB = this.SeedC;
            this.SeedC = this.SeedD;
            return 4.656612873077393E-10 * (int.MaxValue & (int)(this.SeedD = (this.SeedD ^ this.SeedD >> 19 ^ (num ^ num >> 8))));
        }

        /// <summary>
        /// Works on local copies of the four state words and writes them back once at the end. Each
        /// step yields one word, stored as four bytes with the least significant first.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal void FillRandomBytes(byte[] buffer)
        {
            uint s0 = this.SeedA;
            uint s1 = this.SeedB;
            uint s2 = this.SeedC;
            uint s3 = this.SeedD;
            int index = 0;
            // The loop runs only while at least four bytes remain. Example: a length of 6 gives a
            // limit of 3, so one loop pass fills bytes 0 to 3 and the tail fills bytes 4 and 5.
            int limit = buffer.Length - 3;
            while (index < limit)
            {
                uint t = s0 ^ s0 << 11;
                s0 = s1;
                s1 = s2;
                s2 = s3;
                s3 ^= s3 >> 19 ^ (t ^ t >> 8);
                buffer[index++] = (byte)s3;
                buffer[index++] = (byte)(s3 >> 8);
                buffer[index++] = (byte)(s3 >> 16);
                buffer[index++] = (byte)(s3 >> 24);
            }
            // A trailing run of 1 to 3 bytes uses one more full step and keeps only its low bytes,
            // dropping the rest. An empty buffer runs neither part and leaves the state unchanged.
            if (index < buffer.Length)
            {
                uint t = s0 ^ s0 << 11;
                s0 = s1;
                s1 = s2;
                s2 = s3;
                s3 ^= s3 >> 19 ^ (t ^ t >> 8);
                buffer[index++] = (byte)s3;
                if (index < buffer.Length)
                {
                    buffer[index++] = (byte)(s3 >> 8);
                    if (index < buffer.Length)
                    {
                        buffer[index++] = (byte)(s3 >> 16);
                        if (index < buffer.Length)
                        {
                            buffer[index] = (byte)(s3 >> 24);
                        }
                    }
                }
            }
            this.SeedA = s0;
            this.SeedB = s1;
            this.SeedC = s2;
            this.SeedD = s3;
        }

        /// <summary>
        /// Returns the full 32-bit word, with no masking or rejection.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal uint NextRandomUInt()
        {
            uint num = this.SeedA ^ this.SeedA << 11;
            this.SeedA = this.SeedB;
            this.SeedB = this.SeedC;
            this.SeedC = this.SeedD;
            return this.SeedD = (this.SeedD ^ this.SeedD >> 19 ^ (num ^ num >> 8));
        }

        /// <summary>
        /// Masks to 31 bits without rejection, so int.MaxValue can come out here, unlike in
        /// NextRandomInt.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextRandomNonNegative()
        {
            uint num = this.SeedA ^ this.SeedA << 11;
            this.SeedA = this.SeedB;
            this.SeedB = this.SeedC;
            this.SeedC = this.SeedD;
            return int.MaxValue & (int)(this.SeedD = (this.SeedD ^ this.SeedD >> 19 ^ (num ^ num >> 8)));
        }

        /// <summary>
        /// Uses revision as a moving one-bit mask over the cached word SeedE. A new word is drawn
        /// only when the mask has reached 1, so each word gives 32 bits from most to least
        /// significant. The method returns true when the masked bit is zero.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
		internal bool NextRandomBit()
        {
            if (this.revision == 1U)
            {
                uint num = this.SeedA ^ this.SeedA << 11;
                this.SeedA = this.SeedB;
                this.SeedB = this.SeedC;
                this.SeedC = this.SeedD;
                // The new word goes into both SeedD, to keep the sequence going, and SeedE, for
                // the bits handed out by later calls.
                this.SeedE = (this.SeedD = (this.SeedD ^ this.SeedD >> 19 ^ (num ^ num >> 8)));
                this.revision = 2147483648U;
                return (this.SeedE & this.revision) == 0U;
            }
            return (this.SeedE & (this.revision >>= 1)) == 0U;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
		private void DoNothing()
        {
        }

        /// <summary>
        /// Compares the current time with LastRefresh in file-time ticks of 100 ns, so 10000000 is
        /// one second. If the two are less than one second apart in either direction, the process
        /// ends with exit code 1. Otherwise the time is recorded for the next call. Example: calls
        /// five seconds apart differ by 50000000 ticks and pass.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void CheckForClockRollback(object sender, ElapsedEventArgs e)
        {
            if (Math.Abs(DateTime.Now.ToFileTimeUtc() - LicenseKeyProvider.LastRefresh.ToFileTimeUtc()) < 10000000L)
            {
                LicenseKeyProvider.TerminateProcess(LicenseKeyProvider.GetCurrentProcess(), 1);
            }
            LicenseKeyProvider.LastRefresh = DateTime.Now;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool BytesMatchAt(byte[] first, byte[] second, int firstOffset, int secondOffset, int count)
        {
            // Bounds are checked before any comparison, so a window that runs past either array
            // returns false instead of throwing. A count of 0 within bounds returns true.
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
        /// FlagSetting52 decides whether a message, taken from Platform, is shown, and
        /// FlagSetting43 decides whether the process is ended afterwards. With FlagSetting43 set
        /// and FlagSetting52 cleared, the process ends with no message.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void HandleFailure(LicenseKeyProvider.LicenseState state)
        {
            if (state.FlagSetting52)
            {
                string message = state.Platform;
                if (state.FlagSetting43)
                {
                    if (LicenseKeyProvider.IsLicensed2)
                    {
                        // When IsLicensed2 is set, a reminder timer is created with
                        // ValidationState as its due time and a 30000 ms (30 second) period. It is
                        // stored in a static field, so a later failure replaces the earlier timer.
                        LicenseKeyProvider.HeartbeatChecker.ReminderTimer = new System.Threading.Timer(new System.Threading.TimerCallback(new LicenseKeyProvider.HeartbeatChecker().RefreshWindow), null, LicenseKeyProvider.ValidationState, 30000);
                    }
                    try
                    {
                        // The main window is disabled before the message is shown. A missing or
                        // invalid handle throws, and that exception is swallowed so the message
                        // still appears.
                        LicenseKeyProvider.EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
                    }
                    catch
                    {
                    }
                }
                ShowMessage(message);
            }
            if (state.FlagSetting43)
            {
                try
                {
                    // Runs after ShowMessage has returned. Any exception from ending the process
                    // is ignored.
                    LicenseKeyProvider.TerminateProcess(LicenseKeyProvider.GetCurrentProcess(), 1);
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Follows the same order as HandleFailure, but Accepted controls the message and Tag
        /// supplies its text. This handler is used for replies marked as expired rather than
        /// failed.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void HandleExpiredFailure(LicenseKeyProvider.LicenseState state)
        {
            if (state.Accepted)
            {
                string message = state.Tag;
                if (state.FlagSetting43)
                {
                    if (LicenseKeyProvider.IsLicensed2)
                    {
                        LicenseKeyProvider.HeartbeatChecker.ReminderTimer = new System.Threading.Timer(new System.Threading.TimerCallback(new LicenseKeyProvider.HeartbeatChecker().RefreshWindow), null, LicenseKeyProvider.ValidationState, 30000);
                    }
                    try
                    {
                        LicenseKeyProvider.EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
                    }
                    catch
                    {
                    }
                }
                ShowMessage(message);
            }
            if (state.FlagSetting43)
            {
                try
                {
                    LicenseKeyProvider.TerminateProcess(LicenseKeyProvider.GetCurrentProcess(), 1);
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Sends the request through ActivationClient, decrypts the reply with the given key and
        /// IV, and on success replaces LicenseChecker.Instance and its timer. Every failure path,
        /// thrown exceptions included, returns false and sets status.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool TryActivateOffline(byte[] key, byte[] iv, byte[] payload, LicenseKeyProvider.LicenseState config, LicenseKeyProvider.LicenseState state, ref Licensing.LicenseRecord status, bool silent)
        {
            try
            {
                RandomNumberGenerator random = RandomNumberGenerator.Create();
                byte[] array = new byte[8];
                random.GetBytes(array);
                ulong nonce = BitConverter.ToUInt64(array, 0);
                // The Unicode key string takes two bytes per character; a 29-character key gives
                // 58 bytes.
                byte[] bytes = Encoding.Unicode.GetBytes(BuildKeyNoCache(true, true, true, true, true, true, true));
                byte[] bytes2 = BitConverter.GetBytes(payload.Length);
                // Request layout: byte 0 is 0, bytes 1 to 8 are the nonce, byte 9 is the key's
                // byte length, bytes 10 to 13 are the payload length as Int32, then the key bytes
                // and the payload. Example: a 58-byte key and a 100-byte payload give 14 + 58 +
                // 100 = 172 bytes.
                byte[] array2 = new byte[14 + bytes.Length + payload.Length];
                array2[0] = 0;
                Array.Copy(array, 0, array2, 1, 8);
                // Convert.ToByte throws OverflowException for a key over 255 bytes. The outer
                // catch turns this into Failed.
                array2[9] = Convert.ToByte(bytes.Length);
                Array.Copy(bytes2, 0, array2, 10, 4);
                Array.Copy(bytes, 0, array2, 14, bytes.Length);
                Array.Copy(payload, 0, array2, 14 + bytes.Length, payload.Length);
                ActivationClient client = new ActivationClient(config.ProductName);
                byte[] array3 = client.ActivateLicense(array2);
                // A leading byte of 1 in the raw reply means expired and is tested before
                // decryption. The && order keeps a null reply from being indexed.
                if (array3 != null && array3.Length > 0 && array3[0] == 1)
                {
                    status = Licensing.LicenseRecord.Expired;
                    if (!silent)
                    {
                        LicenseKeyProvider.HandleExpiredFailure(state);
                    }
                    return false;
                }
                if (array3 == null || array3.Length == 0)
                {
                    status = Licensing.LicenseRecord.Failed;
                    if (!silent)
                    {
                        LicenseKeyProvider.HandleFailure(state);
                    }
                    return false;
                }
                byte[] array4 = new byte[0];
                // The whole reply, including its first byte, is decrypted in CBC mode. Bad padding
                // or a wrong key throws in FlushFinalBlock and ends up as Failed.
                SymmetricAlgorithm symmetricAlgorithm = EmbeddedPayloadDecryptor.CreateCipher();
                symmetricAlgorithm.Mode = CipherMode.CBC;
                ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(key, iv);
                MemoryStream memoryStream = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
                cryptoStream.Write(array3, 0, array3.Length);
                cryptoStream.FlushFinalBlock();
                array4 = memoryStream.ToArray();
                memoryStream.Close();
                cryptoStream.Close();
                if (state.VerifyLicense(array4))
                {
                    MemoryStream memoryStream2 = new MemoryStream(array4);
                    BinaryReader binaryReader = new BinaryReader(memoryStream2);
                    memoryStream2.Position = 0L;
                    // The decrypted data is an Int32 length, a header of that many bytes, and then
                    // the body, which is all remaining bytes (total length minus 4 minus header
                    // length).
                    int count = binaryReader.ReadInt32();
                    byte[] header = binaryReader.ReadBytes(count);
                    byte[] bytes3 = binaryReader.ReadBytes((int)(memoryStream2.Length - 4L - (long)header.Length));
                    binaryReader.Close();
                    // Body layout: byte 0 must be 0, or the license is reported expired. Bytes 1
                    // to 8 must echo the nonce, bytes 9 to 24 hold a GUID, and bytes 25 to 28 and
                    // 29 to 32 hold two Int32 values. The second Int32 is the check interval in
                    // seconds.
                    if (bytes3.Length > 0 && bytes3[0] == 0)
                    {
                        // A body shorter than 9 bytes fails this bounds-checked nonce comparison
                        // rather than throwing.
                        if (LicenseKeyProvider.BytesMatchAt(array, bytes3, 0, 1, 8))
                        {
                            byte[] array5 = new byte[16];
                            Array.Copy(bytes3, 9, array5, 0, 16);
                            Guid guid = new Guid(array5);
                            int num = BitConverter.ToInt32(bytes3, 25);
                            int num2 = BitConverter.ToInt32(bytes3, 29);
                            if (LicenseKeyProvider.LicenseChecker.Instance != null)
                            {
                                // The previous checker's timer is released before the instance is
                                // replaced, so only one timer keeps calling ValidateTrial.
                                LicenseKeyProvider.LicenseChecker.Instance.ReleaseCheckTimer();
                            }
                            LicenseKeyProvider.LicenseChecker.Instance = new LicenseKeyProvider.LicenseChecker(nonce, bytes, guid, num, config.ProductName, num2, state);
                            // The interval is converted to milliseconds for both the due time and
                            // the period. Example: 300 seconds gives a 300000 ms timer.
                            LicenseKeyProvider.LicenseChecker.Instance.CheckTimer = new System.Threading.Timer(new System.Threading.TimerCallback(LicenseKeyProvider.LicenseChecker.Instance.ValidateTrial), null, num2 * 1000, num2 * 1000);
                            return true;
                        }
                        status = Licensing.LicenseRecord.Failed;
                        if (!silent)
                        {
                            LicenseKeyProvider.HandleFailure(state);
                        }
                        return false;
                    }
                    else
                    {
                        status = Licensing.LicenseRecord.Expired;
                        if (!silent)
                        {
                            LicenseKeyProvider.HandleExpiredFailure(state);
                        }
                        return false;
                    }
                }
                else
                {
                    status = Licensing.LicenseRecord.Failed;
                    if (!silent)
                    {
                        LicenseKeyProvider.HandleFailure(state);
                    }
                    return false;
                }
            }
            catch (Exception)
            {
                status = Licensing.LicenseRecord.Failed;
                if (!silent)
                {
                    LicenseKeyProvider.HandleFailure(state);
                }
                return false;
            }
        }

        /// <summary>
        /// On process exit, calls the current online session's CheckHeartbeat with true as the
        /// state argument; timer calls pass null. Exceptions are swallowed because the process is
        /// already shutting down.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
		private static void OnProcessExit(object sender, EventArgs e)
        {
            try
            {
                if (LicenseKeyProvider.OnlineLicenseSession.Current != null)
                {
                    LicenseKeyProvider.OnlineLicenseSession.Current.CheckHeartbeat(true);
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Talks to a WCF service over NetTcpBinding at the address in config.ProductCode. The
        /// reply is checked directly with LicenseState.TryValidateLicense, with no decryption step.
        /// Success replaces OnlineLicenseSession.Current, which keeps the service channel and the
        /// factory.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool TryActivateOnline(byte[] key, byte[] iv, LicenseKeyProvider.LicenseState config, LicenseKeyProvider.LicenseState state, ref Licensing.LicenseRecord status, bool silent)
        {
            try
            {
                // HasPayload ensures that the ProcessExit handler is added only once, however many
                // times activation runs.
                if (!LicenseKeyProvider.HasPayload)
                {
                    LicenseKeyProvider.HasPayload = true;
                    AppDomain.CurrentDomain.ProcessExit += new EventHandler(LicenseKeyProvider.OnProcessExit);
                }
                RandomNumberGenerator random = RandomNumberGenerator.Create();
                byte[] array = new byte[8];
                random.GetBytes(array);
                ulong nonce = BitConverter.ToUInt64(array, 0);
                byte[] bytes = Encoding.Unicode.GetBytes(BuildKeyNoCache(true, true, true, true, true, true, true));
                byte[] bytes2 = Encoding.Unicode.GetBytes(Environment.MachineName);
                // Request layout: byte 0 is 0, bytes 1 to 8 are the nonce, byte 9 is the key
                // length, then the key, then a machine-name length byte and the UTF-16 machine
                // name. Example: a 58-byte key and the name PC01 (8 bytes) give 11 + 58 + 8 = 77
                // bytes, with the name length at index 68.
                byte[] array2 = new byte[11 + bytes.Length + bytes2.Length];
                array2[0] = 0;
                Array.Copy(array, 0, array2, 1, 8);
                array2[9] = Convert.ToByte(bytes.Length);
                Array.Copy(bytes, 0, array2, 10, bytes.Length);
                array2[10 + bytes.Length] = Convert.ToByte(bytes2.Length);
                Array.Copy(bytes2, 0, array2, 11 + bytes.Length, bytes2.Length);
                // An invalid ProductCode URI throws here and is reported as Failed by the catch.
                EndpointAddress address = new EndpointAddress(new Uri(config.ProductCode), new AddressHeader[0]);
                ChannelFactory<ILicenseService> channelFactory = new ChannelFactory<ILicenseService>(new NetTcpBinding(), address);
                ILicenseService service = channelFactory.CreateChannel();
                byte[] array3 = service.ProcessLicense(array2);
                // A leading byte of 1 means expired, and null or empty means failed; both are
                // checked before the reply is validated.
                if (array3 != null && array3.Length > 0 && array3[0] == 1)
                {
                    status = Licensing.LicenseRecord.Expired;
                    if (!silent)
                    {
                        LicenseKeyProvider.HandleExpiredFailure(state);
                    }
                    return false;
                }
                if (array3 == null || array3.Length == 0)
                {
                    status = Licensing.LicenseRecord.Failed;
                    if (!silent)
                    {
                        LicenseKeyProvider.HandleFailure(state);
                    }
                    return false;
                }
                byte[] bytes3 = array3;
                if (LicenseState.TryValidateLicense(bytes3))
                {
                    MemoryStream memoryStream = new MemoryStream(bytes3);
                    BinaryReader binaryReader = new BinaryReader(memoryStream);
                    memoryStream.Position = 0L;
                    int count = binaryReader.ReadInt32();
                    byte[] array4 = binaryReader.ReadBytes(count);
                    // Parsing matches the offline path: a length-prefixed header, then a body that
                    // must start with 0 and echo the nonce at offset 1.
                    byte[] bytes4 = binaryReader.ReadBytes((int)(memoryStream.Length - 4L - (long)array4.Length));
                    binaryReader.Close();
                    if (bytes4.Length > 0 && bytes4[0] == 0)
                    {
                        if (LicenseKeyProvider.BytesMatchAt(array, bytes4, 0, 1, 8))
                        {
                            byte[] array5 = new byte[16];
                            Array.Copy(bytes4, 9, array5, 0, 16);
                            Guid guid = new Guid(array5);
                            int num = BitConverter.ToInt32(bytes4, 25);
                            int num2 = BitConverter.ToInt32(bytes4, 29);
                            if (LicenseKeyProvider.OnlineLicenseSession.Current != null)
                            {
                                // The old session's timer is disposed first, so the earlier
                                // session stops its heartbeat checks before the new one is
                                // installed.
                                LicenseKeyProvider.OnlineLicenseSession.Current.DisposeTimer();
                            }
                            LicenseKeyProvider.OnlineLicenseSession.Current = new LicenseKeyProvider.OnlineLicenseSession(nonce, bytes, guid, num, config.ProductCode, num2, state, service, channelFactory);
                            LicenseKeyProvider.OnlineLicenseSession.Current.RefreshTimer = new System.Threading.Timer(new System.Threading.TimerCallback(LicenseKeyProvider.OnlineLicenseSession.Current.CheckHeartbeat), null, num2 * 1000, num2 * 1000);
                            return true;
                        }
                        status = Licensing.LicenseRecord.Failed;
                        if (!silent)
                        {
                            LicenseKeyProvider.HandleFailure(state);
                        }
                        return false;
                    }
                    else
                    {
                        status = Licensing.LicenseRecord.Expired;
                        if (!silent)
                        {
                            LicenseKeyProvider.HandleExpiredFailure(state);
                        }
                        return false;
                    }
                }
                else
                {
                    status = Licensing.LicenseRecord.Failed;
                    if (!silent)
                    {
                        LicenseKeyProvider.HandleFailure(state);
                    }
                    return false;
                }
            }
            catch (Exception)
            {
                status = Licensing.LicenseRecord.Failed;
                if (!silent)
                {
                    LicenseKeyProvider.HandleFailure(state);
                }
                return false;
            }
        }

        /// <summary>
        /// Background worker entry point; it always forces a refresh, which skips cached key
        /// strings and rewrites the stored data.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnWorkerDoWork(object sender, DoWorkEventArgs e)
        {
            LicenseKeyProvider.RefreshLicenseState(true);
        }

        /// <summary>
        /// Without force, the method does its work only once, because IsTrial is set before any
        /// other step. With force, it always rebuilds and writes the key strings and skips the
        /// timer setup done under the lock.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void RefreshLicenseState(bool force)
        {
            if (!LicenseKeyProvider.IsTrial || force)
            {
                LicenseKeyProvider.IsTrial = true;
                string text = "";
                bool flag = false;
                LicenseKeyProvider.LicenseData licenseData = null;
                try
                {
                    text = LicenseKeyProvider.GetFormattedKey(false);
                    // All three sources receive the same licenseData reference and the same
                    // formatted key, in the fixed order registry, assembly and drives, then common
                    // application data.
                    LicenseKeyProvider.ReadFromRegistry(ref licenseData, null, text);
                    LicenseKeyProvider.ReadFromAssemblyAndDrives(ref licenseData, typeof(LicenseKeyProvider), text);
                    LicenseKeyProvider.ReadFromCommonAppData(ref licenseData, null, text);
                    if (!force && licenseData != null && licenseData.Email != null && licenseData.Email.Length > 0)
                    {
                        // The stored Email holds three backslash-separated parts: key, owner and
                        // email. With fewer parts, indexing throws before flag is set, the catch
                        // swallows it, and the values are rebuilt below.
                        string[] array = licenseData.Email.Split(new char[]
                        {
                            '\\'
                        }, StringSplitOptions.RemoveEmptyEntries);
                        LicenseKeyProvider.LicenseKey = array[0].Trim();
                        LicenseKeyProvider.LicenseOwner = array[1].Trim();
                        LicenseKeyProvider.LicenseEmail = array[2].Trim();
                        // Note holds the cached identifier as Base64 of UTF-16 text. Invalid
                        // Base64 also throws here and leads to a rebuild.
                        LicenseKeyProvider.CachedId = Encoding.Unicode.GetString(Convert.FromBase64String(licenseData.Note));
                        flag = true;
                    }
                }
                catch
                {
                }
                // A probe value of exactly 1718264361 discards whatever was loaded and forces the
                // rebuild path.
                if (LicenseKeyProvider.GetProbeValue() == 1718264361)
                {
                    flag = false;
                }
                if (!flag)
                {
                    // The three key strings come from three different builders, all called with a
                    // final argument of false.
                    LicenseKeyProvider.LicenseKey = LicenseKeyProvider.BuildKeyWithSpecial(true, true, true, true, true, true, false);
                    LicenseKeyProvider.LicenseOwner = LicenseKeyProvider.BuildKeyWithCache(true, true, true, true, true, true, false);
                    LicenseKeyProvider.LicenseEmail = LicenseKeyProvider.BuildKeyNoCache(true, true, true, true, true, true, false);
                    // CachedId takes the first non-empty value among RegistryPath, ServerAddress
                    // and LicenseHash. If all are empty, it keeps its current value.
                    if (LicenseKeyProvider.RegistryPath != null && LicenseKeyProvider.RegistryPath.Length > 0)
                    {
                        LicenseKeyProvider.CachedId = LicenseKeyProvider.RegistryPath;
                    }
                    else if (LicenseKeyProvider.ServerAddress != null && LicenseKeyProvider.ServerAddress.Length > 0)
                    {
                        LicenseKeyProvider.CachedId = LicenseKeyProvider.ServerAddress;
                    }
                    else if (LicenseKeyProvider.LicenseHash != null && LicenseKeyProvider.LicenseHash.Length > 0)
                    {
                        LicenseKeyProvider.CachedId = LicenseKeyProvider.LicenseHash;
                    }
                    if (licenseData == null)
                    {
                        licenseData = new LicenseKeyProvider.LicenseData();
                    }
                    // The joined value and the Base64 Note written here are what a later
                    // non-forced call splits and decodes above.
                    licenseData.Email = string.Concat(new string[]
                    {
                        LicenseKeyProvider.LicenseKey,
                        EmbeddedPayloadDecryptor.DecryptString(96),
                        LicenseKeyProvider.LicenseOwner,
                        EmbeddedPayloadDecryptor.DecryptString(96),
                        LicenseKeyProvider.LicenseEmail
                    });
                    licenseData.Note = Convert.ToBase64String(Encoding.Unicode.GetBytes(LicenseKeyProvider.CachedId));
                    LicenseKeyProvider.WriteLicense(ref licenseData, typeof(LicenseKeyProvider), false, text);
                }
                bool flag2 = false;
                try
                {
                    // Monitor.Enter with a ref flag lets the finally block release StateLock only
                    // when it was actually taken.
                    Monitor.Enter(LicenseKeyProvider.StateLock, ref flag2);
                    if (!force)
                    {
                        // Only the first non-forced call that loaded cached data starts the guard
                        // timer, with a 500 ms due time and period, and subscribes to Renewed.
                        // IsActivated keeps this from happening twice.
                        if (flag && !LicenseKeyProvider.IsActivated)
                        {
                            LicenseKeyProvider.IsActivated = true;
                            LicenseKeyProvider.TimerGuard.RefreshTimer = new System.Threading.Timer(new System.Threading.TimerCallback(LicenseKeyProvider.TimerGuard.StartOnce), null, 500, 500);
                            Licensing.LicenseGuard.Renewed += new Licensing.LicenseGuard.ChangeHandler(UnsubscribeRevalidation);
                        }
                    }
                }
                finally
                {
                    if (flag2)
                    {
                        Monitor.Exit(LicenseKeyProvider.StateLock);
                    }
                }
            }
        }

        /// <summary>
        /// Runs only once: the first Renewed event sets IsValidated and unsubscribes. Removing with
        /// a new delegate works because delegate equality compares the target and the method.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void UnsubscribeRevalidation()
        {
            if (!LicenseKeyProvider.IsValidated)
            {
                LicenseKeyProvider.IsValidated = true;
                try
                {
                    Licensing.LicenseGuard.Renewed -= new Licensing.LicenseGuard.ChangeHandler(UnsubscribeRevalidation);
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Compares six 4-character groups of a 29-character key (offsets 0, 5, 10, 15, 20 and 25)
        /// between CipherName and a computed key, counting one mismatch for each enabled group. It
        /// returns false when the count is greater than tolerance or the first computed key is not
        /// 29 characters long.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool IsLicenseValid(int tolerance, LicenseKeyProvider.LicenseState state)
        {
            string text = LicenseKeyProvider.BuildKeyNoCache(state.EnableLog, state.FlagSetting16, state.AllowRemote, state.FlagSetting09, state.AutoRenew, state.FlagSetting12, true);
            if (text.Length == 29)
            {
                int num = 0;
                // The group checks follow a fixed order: AutoRenew checks group 0, EnableLog 1,
                // FlagSetting16 2, AllowRemote 3, FlagSetting09 4 and FlagSetting12 5. When a flag
                // is set, a CipherName too short for its group throws ArgumentOutOfRangeException,
                // and this method does not catch it.
                if (state.AutoRenew && state.CipherName.Substring(0, 4) != text.Substring(0, 4))
                {
                    num++;
                }
                if (state.EnableLog && state.CipherName.Substring(5, 4) != text.Substring(5, 4))
                {
                    num++;
                }
                if (state.FlagSetting16 && state.CipherName.Substring(10, 4) != text.Substring(10, 4))
                {
                    num++;
                }
                if (state.AllowRemote && state.CipherName.Substring(15, 4) != text.Substring(15, 4))
                {
                    num++;
                }
                if (state.FlagSetting09 && state.CipherName.Substring(20, 4) != text.Substring(20, 4))
                {
                    num++;
                }
                if (state.FlagSetting12 && state.CipherName.Substring(25, 4) != text.Substring(25, 4))
                {
                    num++;
                }
                // NumberSetting25 only decides whether to try the next key builder. The final
                // answer uses tolerance. Example: NumberSetting25 1 and two mismatches give -1, so
                // the cached builder is tried next.
                if (state.NumberSetting25 - num < 0)
                {
                    text = LicenseKeyProvider.BuildKeyWithCache(state.EnableLog, state.FlagSetting16, state.AllowRemote, state.FlagSetting09, state.AutoRenew, state.FlagSetting12, true);
                    // If this key is not 29 characters long, the count from the previous
                    // comparison is kept for the next decision.
                    if (text.Length == 29)
                    {
                        num = 0;
                        if (state.AutoRenew && state.CipherName.Substring(0, 4) != text.Substring(0, 4))
                        {
                            num++;
                        }
                        if (state.EnableLog && state.CipherName.Substring(5, 4) != text.Substring(5, 4))
                        {
                            num++;
                        }
                        if (state.FlagSetting16 && state.CipherName.Substring(10, 4) != text.Substring(10, 4))
                        {
                            num++;
                        }
                        if (state.AllowRemote && state.CipherName.Substring(15, 4) != text.Substring(15, 4))
                        {
                            num++;
                        }
                        if (state.FlagSetting09 && state.CipherName.Substring(20, 4) != text.Substring(20, 4))
                        {
                            num++;
                        }
                        if (state.FlagSetting12 && state.CipherName.Substring(25, 4) != text.Substring(25, 4))
                        {
                            num++;
                        }
                    }
                    if (state.NumberSetting25 - num < 0)
                    {
                        text = LicenseKeyProvider.BuildKeyWithSpecial(state.EnableLog, state.FlagSetting16, state.AllowRemote, state.FlagSetting09, state.AutoRenew, state.FlagSetting12, true);
                        if (text.Length == 29)
                        {
                            num = 0;
                            if (state.AutoRenew && state.CipherName.Substring(0, 4) != text.Substring(0, 4))
                            {
                                num++;
                            }
                            if (state.EnableLog && state.CipherName.Substring(5, 4) != text.Substring(5, 4))
                            {
                                num++;
                            }
                            if (state.FlagSetting16 && state.CipherName.Substring(10, 4) != text.Substring(10, 4))
                            {
                                num++;
                            }
                            if (state.AllowRemote && state.CipherName.Substring(15, 4) != text.Substring(15, 4))
                            {
                                num++;
                            }
                            if (state.FlagSetting09 && state.CipherName.Substring(20, 4) != text.Substring(20, 4))
                            {
                                num++;
                            }
                            if (state.FlagSetting12 && state.CipherName.Substring(25, 4) != text.Substring(25, 4))
                            {
                                num++;
                            }
                        }
                        if (state.NumberSetting25 - num < 0)
                        {
                            // As a last resort, an exact match of the whole CipherName with the
                            // default label clears the count. A label equal to the excluded string
                            // never qualifies.
                            text = LicenseKeyProvider.GetDefaultLabel();
                            if (state.CipherName == text && text != EmbeddedPayloadDecryptor.DecryptString(100))
                            {
                                num = 0;
                            }
                        }
                    }
                }
                // Example: tolerance 1 with one mismatch left gives 0, so the method returns true;
                // two mismatches give -1 and it returns false.
                if (tolerance - num < 0)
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
        /// Calls ReadFromRegistry with the same data reference and path, first with
        /// AlternateLicenseName when includeAlternate is set, then always with CachedHash. The
        /// order of these calls is fixed.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void SaveLicense(ref LicenseKeyProvider.LicenseData data, string path, bool includeAlternate)
        {
            if (includeAlternate)
            {
                LicenseKeyProvider.ReadFromRegistry(ref data, path, LicenseKeyProvider.AlternateLicenseName);
            }
            LicenseKeyProvider.ReadFromRegistry(ref data, path, LicenseKeyProvider.CachedHash);
        }
    }
}
