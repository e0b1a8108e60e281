/*
 * Provides license support routines for a `LicenseProvider`: locating the application directory, a
 * xorshift random generator held in four instance state words, and offline and online license
 * verification. Both verifiers build a request holding a fresh 8-byte random nonce and a machine
 * key, obtain a response (from `LicenseCipher` offline, or from an `ILicenseService` over
 * `NetTcpBinding` online), require the response to echo the nonce, and then replace the static
 * heartbeat session with a new one on a timer. Rejections go through `HandleFailure` or
 * `HandleWarning`, which may show a message, disable the main window and end the process.
 * `RefreshLicense` merges stored license data from the registry and other stores, rebuilds and
 * saves it when needed, and may start a 500 ms periodic check. `IsLicenseValid` compares
 * 4-character segments of a 29-character channel string against composed keys within a tolerance.
 */
using App.Licensing.Checks;
using Metadata;
using Microsoft.Win32;
using Newtonsoft.Json;
using Resources;
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.ServiceModel;
using System.Text;
using System.Threading;
using System.Timers;
using Timer = System.Threading.Timer;

namespace Licensing
{
    internal partial class CustomLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Returns the directory holding this assembly. At design time it asks the context's
        /// `ITypeResolutionService` for the assembly path. Otherwise it falls back to the assembly
        /// `CodeBase`, or to the module path when the `CodeBase` lacks the expected prefix.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetApplicationDirectory(LicenseContext licCx)
        {
            // Attempt 1 -- If have license context, and it contains the type service
            string text = null;
            // The pattern match fails when the context is null or offers no type resolution
            // service, so `text` stays null and the `CodeBase` path is used instead.
            if (licCx != null && licCx.GetService(typeof(ITypeResolutionService)) is ITypeResolutionService typeResolutionService)
            {
                var currentAssembly = typeof(CustomLicenseProvider).Assembly;
                var fileName = currentAssembly.GetName();
                text = System.IO.Path.GetDirectoryName(typeResolutionService.GetPathOfAssembly(fileName));
            }
            // `Path.GetDirectoryName` returns null for a null path, so an unresolvable assembly
            // path also falls through to the second attempt.
            if (text != null) return text;

            // Attempt 2 -- Use the assembly codebase
            text = typeof(CustomLicenseProvider).Assembly.CodeBase;
            // Only a `CodeBase` that starts with the looked-up prefix is used after the prefix is
            // stripped; any other form is replaced by the loaded module's fully qualified file
            // name.
            if (text.StartsWith(EncryptedStringTable.LookupString(628)))
                text = text.Replace(EncryptedStringTable.LookupString(628), "");
            else
                text = typeof(CustomLicenseProvider).Module.FullyQualifiedName;
            return Path.GetDirectoryName(text);
        }

        #region xorShift PRNG  -- https://en.wikipedia.org/wiki/Xorshift
        /// <summary>
        /// Resets the four xorshift state words. Only the first comes from the seed; the other
        /// three are fixed non-zero constants. The same seed therefore always reproduces the same
        /// sequence from every `Next` method below.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal void SeedGenerator(int seed)
        {
            // `ReadCursor`, `WriteCursor`, `BlockIndex` and `ChunkSize` act as the generator's
            // state words x, y, z and w. Each step shifts them down one place and computes a new
            // w.
            ReadCursor = (uint)seed;
            WriteCursor = 842502087u;
            BlockIndex = 3579807591u;
            ChunkSize = 273326509u;
        }

        /// <summary>
        /// Returns a value in 0..2147483646. The step's new word is masked to 31 bits, and the
        /// single value 2147483647 is rejected by drawing again through recursion.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextStateBits()
        {
            // Standard xorshift step: t = x ^ (x << 11), then the state shifts down (x=y, y=z,
            // z=w), then w = w ^ (w >> 19) ^ t ^ (t >> 8).
            uint num = ReadCursor ^ ReadCursor << 11;
            ReadCursor = WriteCursor;
            WriteCursor = BlockIndex;
            BlockIndex = ChunkSize;
            ChunkSize = (ChunkSize ^ ChunkSize >> 19 ^ (num ^ num >> 8));
            // Masking with 0x7FFFFFFF clears the sign bit, so the later cast to int is
            // non-negative.
            uint num2 = ChunkSize & 2147483647u;
            if (num2 == 2147483647u)
                return NextStateBits();
            return (int)num2;
        }

        /// <summary>
        /// Returns an integer from 0 to `maxValue` - 1, or 0 when `maxValue` is 0. The 31-bit word
        /// is scaled by 1/2^31 to a fraction below 1, multiplied and truncated. For example, a
        /// masked word of 2^30 gives 0.5, and with `maxValue` 10 the result is 5.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextIntUpTo(int maxValue)
        {
            // Negative bounds throw before the state advances, so a rejected call leaves the
            // sequence unchanged.
            if (maxValue < 0)
                throw new Exception(EncryptedStringTable.LookupString(632) + maxValue.ToString() + EncryptedStringTable.LookupString(636));
            uint num = ReadCursor ^ ReadCursor << 11;
            ReadCursor = WriteCursor;
            WriteCursor = BlockIndex;
            BlockIndex = ChunkSize;
            return (int)(4.656612873077393E-10 * (double)(2147483647 & (int)(ChunkSize = (ChunkSize ^ ChunkSize >> 19 ^ (num ^ num >> 8)))) * maxValue);
        }

        /// <summary>
        /// Wraps `NextRangeInternal`. Any result outside [`minValue`, `maxValue`] is replaced by
        /// `maxValue`, so callers always get a value inside the closed range.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextIntInRange(int minValue, int maxValue)
        {
            int num = NextRangeInternal(minValue, maxValue);
            if (num < minValue || num > maxValue)
                return maxValue;
            return num;
        }

        /// <summary>
        /// Draws a value starting at `minValue` and scaled to the width `maxValue` - `minValue`. It
        /// throws when the bounds are reversed, and it switches to 64-bit width arithmetic when the
        /// width overflows `int`.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private int NextRangeInternal(int minValue, int maxValue)
        {
            if (minValue > maxValue)
                throw new Exception(EncryptedStringTable.LookupString(640));
            uint num = ReadCursor ^ ReadCursor << 11;
            ReadCursor = WriteCursor;
            WriteCursor = BlockIndex;
            BlockIndex = ChunkSize;
            // The subtraction wraps to a negative number when the range is wider than
            // `int.MaxValue`, for example from -2000000000 to 2000000000.
            int num2 = maxValue - minValue;
            // In the overflow case the full 32-bit word is scaled by 1/2^32 and multiplied by the
            // width computed as `long`, which keeps the offset below the true width.
            if (num2 < 0)
                return minValue + (int)(2.3283064365386963E-10 * (double)(ChunkSize = (ChunkSize ^ ChunkSize >> 19 ^ (num ^ num >> 8))) * ((long)maxValue - (long)minValue));
            // In the normal case the 31-bit word is scaled by 1/2^31. For example, a word of 2^30
            // with range 10..20 gives 10 + (int)(0.5 * 10) = 15.
            return minValue + (int)(4.656612873077393E-10 * (double)(2147483647 & (int)(ChunkSize = (ChunkSize ^ ChunkSize >> 19 ^ (num ^ num >> 8)))) * (double)num2);
        }

        /// <summary>
        /// Returns a double in [0, 1) from the 31-bit masked word times 1/2^31, so 1.0 is never
        /// produced.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal double NextDouble()
        {
            uint num = ReadCursor ^ ReadCursor << 11;
            ReadCursor = WriteCursor;
            WriteCursor = BlockIndex;
            BlockIndex = ChunkSize;
            return 4.656612873077393E-10 * (double)(2147483647 & (int)(ChunkSize = (ChunkSize ^ ChunkSize >> 19 ^ (num ^ num >> 8))));
        }

        /// <summary>
        /// Fills the buffer with generator output, four bytes per state step, least significant
        /// byte first. The state is worked on in locals and written back once at the end. An empty
        /// buffer leaves the state unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal void FillRandomBytes(byte[] buffer)
        {
            uint num = ReadCursor;
            uint num2 = WriteCursor;
            uint num3 = BlockIndex;
            uint num4 = ChunkSize;
            int num5 = 0;
            uint num6;
            // The loop bound `Length` - 3 guarantees four free slots per iteration. For a 6-byte
            // buffer the bound is 3: one iteration fills bytes 0..3, and the tail below fills
            // bytes 4 and 5.
            int num7 = buffer.Length - 3;
            while (num5 < num7)
            {
                num6 = num ^ num << 11;
                num = num2;
                num2 = num3;
                num3 = num4;
                num4 = (num4 ^ (num4 >> 19 ^ (num6 ^ (num6 >> 8))));
                buffer[num5++] = (byte)num4;
                buffer[num5++] = (byte)(num4 >> 8);
                buffer[num5++] = (byte)(num4 >> 16);
                buffer[num5++] = (byte)(num4 >> 24);
            }
            // Any 1 to 3 remaining bytes use one more full state step, taking its low bytes in
            // order. The unused high bytes of that word are discarded.
            if (num5 < buffer.Length)
            {
                num6 = num ^ num << 11;
                num = num2;
                num2 = num3;
                num3 = num4;
                num4 = (num4 ^ (num4 >> 19 ^ (num6 ^ (num6 >> 8))));
                buffer[num5++] = (byte)num4;
                if (num5 < buffer.Length)
                {
                    buffer[num5++] = (byte)(num4 >> 8);
                    if (num5 < buffer.Length)
                    {
                        buffer[num5++] = (byte)(num4 >> 16);
                        if (num5 < buffer.Length)
                        {
                            buffer[num5] = (byte)(num4 >> 24);
                        }
                    }
                }
            }
            // The state is stored back only after all bytes are written, so later calls continue
            // from the last word used, including the tail word.
            ReadCursor = num;
            WriteCursor = num2;
            BlockIndex = num3;
            ChunkSize = num4;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal uint NextUInt()
        {
            uint num = ReadCursor ^ ReadCursor << 11;
            ReadCursor = WriteCursor;
            WriteCursor = BlockIndex;
            BlockIndex = ChunkSize;
            return ChunkSize = (ChunkSize ^ ChunkSize >> 19 ^ (num ^ num >> 8));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextPositiveInt()
        {
            uint num = ReadCursor ^ ReadCursor << 11;
            ReadCursor = WriteCursor;
            WriteCursor = BlockIndex;
            BlockIndex = ChunkSize;
            return 2147483647 & (int)(ChunkSize = (ChunkSize ^ ChunkSize >> 19 ^ (num ^ num >> 8)));
        }

        /// <summary>
        /// Hands out the bits of one generated word one at a time. `stateVersion` is the mask of
        /// the current bit and `ByteCount` holds the word. A new word is drawn only when the mask
        /// has reached 1, so each word serves 32 calls, from bit 31 down to bit 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal bool NextBit()
        {
            // A mask of 1 means bit 0 of the stored word was just used, so a fresh word is
            // generated and the mask restarts at the top bit.
            if (stateVersion == 1U)
            {
                uint num = ReadCursor ^ ReadCursor << 11;
                ReadCursor = WriteCursor;
                WriteCursor = BlockIndex;
                BlockIndex = ChunkSize;
                ByteCount = (ChunkSize = (ChunkSize ^ ChunkSize >> 19 ^ (num ^ num >> 8)));
                stateVersion = 2147483648u;
                return (ByteCount & stateVersion) == 0U;
            }
            // Shifting the mask right selects the next lower bit. The method returns true when
            // that bit is clear.
            return (ByteCount & (stateVersion = stateVersion >> 1)) == 0U;
        }
        #endregion

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void NoOp()
        {
        }

        /// <summary>
        /// Timer handler that ends the process with exit code 1 when two elapsed events arrive less
        /// than one second apart. File-time ticks are 100 ns, so 10000000 ticks is one second.
        /// Otherwise it records the current time for the next comparison.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnTimerElapsed(object sender, ElapsedEventArgs e)
        {
            if (Math.Abs(DateTime.Now.ToFileTimeUtc() - LastRefresh.ToFileTimeUtc()) < 10000000L)
                TerminateProcess(GetCurrentProcess(), 1);
            LastRefresh = DateTime.Now;
        }

        /// <summary>
        /// Compares `count` bytes of `a` starting at `i` with `b` starting at `j`. It returns false
        /// instead of throwing when either run would pass the array end, and returns true for a
        /// `count` of 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool BytesMatchAt(byte[] a, byte[] b, int i, int j, int count)
        {
            if (i + count > a.Length || j + count > b.Length)
                return false;
            for (int k = 0; k < count; k++)
            {
                if (a[i + k] != b[j + k])
                    return false;
            }
            return true;
        }

        /// <summary>
        /// Reacts to an invalid license. With `AllowRestore` it shows `ErrorMessage`. With
        /// `ShowNews` it also may schedule a reminder timer, disables the main window beforehand,
        /// and afterwards terminates the process, whether or not a message was shown.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void HandleFailure(LicenseSettings settings)
        {
            // The message step and the termination step are gated separately, so `ShowNews`
            // without `AllowRestore` ends the process silently.
            if (settings.AllowRestore)
            {
                string errorMessage = settings.ErrorMessage;
                if (settings.ShowNews)
                {
                    if (IsLicensed)
                    {
                        // The reminder timer first fires after `LicenseState` milliseconds and
                        // then every 30 seconds. It is stored in `ReminderTimerHost.ActiveTimer`,
                        // replacing any earlier reference.
                        ReminderTimerHost.ActiveTimer = new Timer(new ReminderTimerHost().OnTick, null, LicenseState, 30000);
                    }
                    try
                    {
                        // Disabling the window before the message blocks input to the application.
                        // Failures, such as a process without a main window, are ignored.
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                    }
                    catch
                    {
                    }
                }
                ShowMessage(errorMessage);
            }
            // Termination comes after `ShowMessage`, so the message step runs before the process
            // is ended.
            if (settings.ShowNews)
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

        /// <summary>
        /// Same flow as `HandleFailure`, used for blacklisted results. It is gated by
        /// `AllowCustomize` and shows the text held in `LogoUrl` as its message.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void HandleWarning(LicenseSettings settings)
        {
            if (settings.AllowCustomize)
            {
                string text = settings.LogoUrl;
                if (settings.ShowNews)
                {
                    if (IsLicensed)
                    {
                        ReminderTimerHost.ActiveTimer = new Timer(new ReminderTimerHost().OnTick, null, LicenseState, 30000);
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
            if (settings.ShowNews)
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

        /// <summary>
        /// Verifies the license locally without network connectivity.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="iv">The iv.</param>
        /// <param name="encryptedLicKeyFile">The encrypted license key file.</param>
        /// <param name="settings">The settings providing the cipher key.</param>
        /// <param name="handlerSettings">The settings used for validation and failure handling.</param>
        /// <param name="result">Receives the failure kind.</param>
        /// <param name="isSubCall">if set to <c>true</c> no failure handling is performed.</param>
        /// <returns><c>true</c> if the license is verified, <c>false</c> otherwise.</returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool TryDecryptLicense(byte[] key, byte[] iv, byte[] encryptedLicKeyFile, LicenseSettings settings, LicenseSettings handlerSettings, ref HostDialogOption result, bool isSubCall)
        {
            // Any exception below, such as cryptographic padding errors, a key longer than 255
            // bytes or a short payload, is caught and reported as `Invalid`.
            try
            {
                // The 8 random bytes act as a nonce. The decrypted payload must echo them at
                // offsets 1..8, which ties the accepted response to this request.
                RNGCryptoServiceProvider randomSource = new RNGCryptoServiceProvider();
                byte[] array = new byte[8];
                randomSource.GetBytes(array);
                ulong num = BitConverter.ToUInt64(array, 0);
                // The machine key is sent as UTF-16, so 2 bytes per character. A 29-character key
                // becomes 58 bytes.
                byte[] bytes = Encoding.Unicode.GetBytes(ComposeKeySecond(true, true, true, true, true, true, true));
                byte[] bytes2 = BitConverter.GetBytes(encryptedLicKeyFile.Length);
                // Request layout: byte 0 = 0, bytes 1..8 nonce, byte 9 key length, bytes 10..13
                // file length in the machine's byte order, then the key, then the file. A 58-byte
                // key and a 100-byte file give 14 + 58 + 100 = 172 bytes.
                byte[] array2 = new byte[14 + bytes.Length + encryptedLicKeyFile.Length];
                array2[0] = 0;
                Array.Copy(array, 0, array2, 1, 8);
                // `Convert.ToByte` throws when the key exceeds 255 bytes, which ends in the
                // `Invalid` path.
                array2[9] = Convert.ToByte(bytes.Length);
                Array.Copy(bytes2, 0, array2, 10, 4);
                Array.Copy(bytes, 0, array2, 14, bytes.Length);
                Array.Copy(encryptedLicKeyFile, 0, array2, 14 + bytes.Length, encryptedLicKeyFile.Length);
                LicenseCipher cipher = new LicenseCipher(settings.Owner);
                // The cipher is built from `settings.Owner`, while validation and failure handling
                // use `handlerSettings`, so the two settings objects may differ.
                byte[] array5 = cipher.Transform(array2);
                // A first byte of 1 marks a blacklisted response. This is tested before the empty
                // check and before decryption, so such a response is never decrypted.
                if ((array5 != null) && (array5.Length != 0) && (array5[0] == 1))
                {
                    result = HostDialogOption.Blacklisted;
                    if (!isSubCall)
                        HandleWarning(handlerSettings);
                    return false;
                }

                // A null or empty response counts as invalid rather than blacklisted.
                if ((array5 == null) || (array5.Length == 0))
                {
                    result = HostDialogOption.Invalid;
                    if (!isSubCall)
                        HandleFailure(handlerSettings);
                    return false;
                }

                byte[] bytes_decrypted = new byte[0];

                // The response is decrypted in CBC mode with the caller's key and IV. A wrong key
                // or corrupt data usually throws during `FlushFinalBlock` and is caught as
                // `Invalid`.
                SymmetricAlgorithm algorithm = EncryptedStringTable.CreateCipher();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
                MemoryStream memoryStream = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(memoryStream, decryptor, CryptoStreamMode.Write);
                cryptoStream.Write(array5, 0, array5.Length);
                cryptoStream.FlushFinalBlock();
                bytes_decrypted = memoryStream.ToArray();
                memoryStream.Close();
                cryptoStream.Close();

                // The decrypted buffer is parsed only after `VerifySignedPayload` accepts it. It
                // is read as a 4-byte length, that many bytes of key material, and then the
                // payload as everything that remains.
                if (handlerSettings.VerifySignedPayload(bytes_decrypted))
                {
                    MemoryStream va = new MemoryStream(bytes_decrypted);
                    BinaryReader reader = new BinaryReader(va);
                    va.Position = 0L;
                    var byteLength = reader.ReadInt32();
                    var byteKey = reader.ReadBytes(byteLength);
                    // The payload length is the stream length minus the 4-byte prefix and the key
                    // bytes, so it takes all trailing bytes.
                    var payload = reader.ReadBytes((int)(va.Length - 4 - byteKey.Length));

                    reader.Close();

                    // A payload whose first byte is not 0, or an empty payload, is treated as
                    // blacklisted, not invalid.
                    if ((payload.Length > 0) && (payload[0] == 0))
                    {
                        // The nonce echo must match before any field is read. A mismatch is
                        // reported as `Invalid`.
                        var res = BytesMatchAt(array, payload, 0, 1, 8);

                        if (res)
                        {
                            byte[] guidByteArray = new byte[16];
                            // Payload fields: bytes 9..24 session GUID, 25..28 ping interval in
                            // minutes, 29..32 heartbeat interval in seconds. A payload shorter
                            // than 33 bytes throws and is caught as `Invalid`.
                            Array.Copy(payload, 9, guidByteArray, 0, 16);

                            Guid key1 = new Guid(guidByteArray);
                            int periodicPingTimerMinutes = BitConverter.ToInt32(payload, 25);

                            int heartBeatTimerSeconds = BitConverter.ToInt32(payload, 29);

                            // Clean up the old discarded holder if it exists..
                            if (RefreshTimerHolder.Current != null)
                            {
                                // The previous holder is stopped before being replaced, so only
                                // the newest session keeps running.
                                RefreshTimerHolder.Current.Stop();
                            }

                            RefreshTimerHolder.Current = new RefreshTimerHolder(
                                num,
                                bytes,
                                key1,
                                periodicPingTimerMinutes,
                                settings.Owner,
                                heartBeatTimerSeconds,
                                handlerSettings);

                            // The heartbeat timer uses the same value for first delay and period,
                            // so a heartbeat of 30 seconds first fires after 30000 ms and then
                            // every 30000 ms.
                            RefreshTimerHolder.Current.HeartbeatTimer = new Timer(new TimerCallback(RefreshTimerHolder.Current.OnHeartbeat), null, heartBeatTimerSeconds * 1000, heartBeatTimerSeconds * 1000);
                            return true;
                        }
                        result = HostDialogOption.Invalid;
                        if (!isSubCall)
                            HandleFailure(handlerSettings);
                        return false;
                    }
                    result = HostDialogOption.Blacklisted;
                    if (!isSubCall)
                        HandleWarning(handlerSettings);
                    return false;
                }

                result = HostDialogOption.Invalid;
                if (!isSubCall)
                    HandleFailure(handlerSettings);
                return false;
            }
            catch (System.Exception)
            {
                result = HostDialogOption.Invalid;
                if (!isSubCall)
                    HandleFailure(handlerSettings);
                return false;
            }
        }

        /// <summary>
        /// Process-exit hook that sends one last heartbeat from the current online session, passing
        /// a boxed `true` as the timer state. Errors are swallowed because the process is ending.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnProcessExit(object sender, EventArgs e)
        {
            try
            {
                if (OnlineLicenseSession.Current != null)
                {
                    OnlineLicenseSession.Current.OnHeartbeat((object)true);
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Verifies the license with network connectivity.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="iv">The iv.</param>
        /// <param name="settings">The settings providing the service address.</param>
        /// <param name="handlerSettings">The settings used for failure handling.</param>
        /// <param name="result">Receives the failure kind.</param>
        /// <param name="isSubCall">if set to <c>true</c> no failure handling is performed.</param>
        /// <returns><c>true</c> if the license is verified, <c>false</c> otherwise.</returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool TryValidateOnline(byte[] key, byte[] iv, LicenseSettings settings, LicenseSettings handlerSettings, ref HostDialogOption result, bool isSubCall)
        {
            try
            {
                // `IsCached` ensures the exit handler is attached at most once, however often
                // online validation runs.
                if (!IsCached)
                {
                    IsCached = true;
                    AppDomain.CurrentDomain.ProcessExit += OnProcessExit;
                }
                RNGCryptoServiceProvider rNGCryptoServiceProvider = new RNGCryptoServiceProvider();
                byte[] array = new byte[8];
                rNGCryptoServiceProvider.GetBytes(array);
                ulong num = BitConverter.ToUInt64(array, 0);
                byte[] bytes = Encoding.Unicode.GetBytes(ComposeKeySecond(true, true, true, true, true, true, true));
                byte[] bytes2 = Encoding.Unicode.GetBytes(Environment.MachineName);
                // Request layout: byte 0 = 0, bytes 1..8 nonce, byte 9 key length, the key, one
                // length byte, then the UTF-16 machine name. A 58-byte key and the name "PC01" (8
                // bytes) give 11 + 58 + 8 = 77 bytes.
                byte[] array2 = new byte[11 + bytes.Length + bytes2.Length];
                array2[0] = 0;
                Array.Copy(array, 0, array2, 1, 8);
                array2[9] = Convert.ToByte(bytes.Length);
                Array.Copy(bytes, 0, array2, 10, bytes.Length);
                // The machine name length also goes through `Convert.ToByte`, so names longer than
                // 127 characters overflow and end as `Invalid`.
                array2[10 + bytes.Length] = Convert.ToByte(bytes2.Length);
                Array.Copy(bytes2, 0, array2, 11 + bytes.Length, bytes2.Length);
                // `settings.OwnerEmail` is parsed as the service URI. A malformed value throws
                // `UriFormatException`, which is caught as `Invalid`.
                EndpointAddress endpointAddress = new EndpointAddress(new System.Uri(settings.OwnerEmail), new System.ServiceModel.Channels.AddressHeader[0]);
                ChannelFactory<ILicenseService> channelFactory = new ChannelFactory<ILicenseService>(new NetTcpBinding(), endpointAddress);
                ILicenseService licenseService = channelFactory.CreateChannel();
                // Unlike the offline path, the service response is not decrypted. It is checked by
                // `LicenseSettings.ValidateLicense` and then parsed with the same length-prefixed
                // layout.
                byte[] array4 = licenseService.Validate(array2);
                if (array4 != null && array4.Length > 0 && array4[0] == 1)
                {
                    result = HostDialogOption.Blacklisted;
                    if (!isSubCall)
                        HandleWarning(handlerSettings);
                    return false;
                }
                if (array4 == null || array4.Length == 0)
                {
                    result = HostDialogOption.Invalid;
                    if (!isSubCall)
                        HandleFailure(handlerSettings);
                    return false;
                }

                byte[] bytes_decrypted2 = array4;

                if (LicenseSettings.ValidateLicense(bytes_decrypted2))
                {
                    MemoryStream memoryStream3 = new MemoryStream(bytes_decrypted2);
                    BinaryReader binaryReader2 = new BinaryReader(memoryStream3);
                    memoryStream3.Position = 0L;
                    byte[] keyCrypto = binaryReader2.ReadBytes(binaryReader2.ReadInt32());
                    byte[] bytes3 = binaryReader2.ReadBytes((int)(memoryStream3.Length - 4 - keyCrypto.Length));
                    binaryReader2.Close();
                    if (bytes3.Length > 0 && bytes3[0] == 0)
                    {
                        // Same nonce echo and field offsets as `TryDecryptLicense`. Bytes 9..24
                        // are the GUID, 25..28 the ping interval and 29..32 the heartbeat seconds.
                        if (BytesMatchAt(array, bytes3, 0, 1, 8))
                        {
                            byte[] array5 = new byte[16];
                            Array.Copy(bytes3, 9, array5, 0, 16);
                            Guid guid = new Guid(array5);
                            int int_ = BitConverter.ToInt32(bytes3, 25);
                            int num3 = BitConverter.ToInt32(bytes3, 29);

                            // Clean up the old discarded session if it exists..
                            if (OnlineLicenseSession.Current != null)
                            {
                                OnlineLicenseSession.Current.Stop();
                            }

                            // The new session receives the open service channel and its factory,
                            // along with the nonce, key bytes and intervals.
                            OnlineLicenseSession.Current = new OnlineLicenseSession(num, bytes, guid, int_, settings.OwnerEmail, num3, handlerSettings, licenseService, channelFactory);
                            OnlineLicenseSession.Current.HeartbeatTimer = new Timer(OnlineLicenseSession.Current.OnHeartbeat, null, num3 * 1000, num3 * 1000);
                            return true;
                        }
                        result = HostDialogOption.Invalid;
                        if (!isSubCall)
                            HandleFailure(handlerSettings);
                        return false;
                    }
                    result = HostDialogOption.Blacklisted;
                    if (!isSubCall)
                        HandleWarning(handlerSettings);
                    return false;
                }

                result = HostDialogOption.Invalid;
                if (!isSubCall)
                    HandleFailure(handlerSettings);
                return false;
            }
            catch (System.Exception)
            {
                result = HostDialogOption.Invalid;
                if (!isSubCall)
                    HandleFailure(handlerSettings);
                return false;
            }
        }

        /// <summary>
        /// Background-worker entry that refreshes the license as an external call, so the stored
        /// data is rebuilt and no periodic check is started.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnBackgroundWork(object sender, DoWorkEventArgs e) => RefreshLicense(true);

        /// <summary>
        /// When true, the stored license data is rebuilt and no periodic check is started.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void RefreshLicense(bool isExternalProviderCalled)
        {
            // Internal calls run only while `IsOnline` is unset and set it themselves, so they do
            // their work at most once. External calls always run.
            if (IsOnline && !isExternalProviderCalled) return;
            IsOnline = true;
            string machineKey = "";
            bool RetrieveKeyFromProvider = false;
            LicenseData licenseData = null;

            try
            {
                // The three loaders each receive the same reference and may replace `licenseData`,
                // so later sources can override earlier ones. Any exception skips the remaining
                // loaders and keeps whatever was read so far.
                machineKey = BuildMachineKey(false);
                ReadLicenseFromRegistry(ref licenseData, null, machineKey);
                LoadStoredState(ref licenseData, Type.GetTypeFromHandle(MetadataResolver.GetTypeHandle(33554520)), machineKey);
                LoadFromCommonData(ref licenseData, null, machineKey);

                // Provider data is taken from storage only on internal calls, and only when a
                // non-empty `Email` field exists.
                if (!isExternalProviderCalled && (licenseData != null) && (licenseData.Email != null) && (licenseData.Email.Length > 0))
                {
                    // The stored `Email` holds three backslash-separated parts. With fewer than
                    // three parts, indexing throws and is swallowed, leaving
                    // `RetrieveKeyFromProvider` false, so the values are recomposed below.
                    string[] keyPathSegments = licenseData.Email.Split(new char[] { '\\' }, StringSplitOptions.RemoveEmptyEntries);
                    ServerUrl = keyPathSegments[0].Trim();
                    ClientId = keyPathSegments[1].Trim();
                    UserName = keyPathSegments[2].Trim();
                    // `Company` holds the access token as Base64 of its UTF-16 bytes, matching how
                    // it is written further down.
                    AccessToken = Encoding.Unicode.GetString(Convert.FromBase64String(licenseData.Company));
                    RetrieveKeyFromProvider = true;
                }
            }
            catch
            {
            }

            // When `ProbeValue` returns this specific number, the stored values are discarded in
            // favour of recomposed ones.
            if (ProbeValue() == 1718264361)
                RetrieveKeyFromProvider = false;

            if (!RetrieveKeyFromProvider)
            {
                ServerUrl = ComposeKeyWithCache(true, true, true, true, true, true, false);
                ClientId = ComposeKeyFirst(true, true, true, true, true, true, false);
                UserName = ComposeKeySecond(true, true, true, true, true, true, false);

                // `AccessToken` takes the first non-empty of `CompanyName`, `ActivationCode` and
                // `ContactEmail`. When all are empty it keeps its existing value.
                if (CompanyName != null && CompanyName.Length > 0)
                    AccessToken = CompanyName;
                else if (ActivationCode != null && ActivationCode.Length > 0)
                    AccessToken = ActivationCode;
                else if (ContactEmail != null && ContactEmail.Length > 0)
                {
                    AccessToken = ContactEmail;
                }

                if (licenseData == null)
                    licenseData = new LicenseData();
                // The joined `Email` string uses the separator from the string table, while
                // reading splits on a backslash. Parsing therefore succeeds only when that
                // separator produces backslash-delimited parts.
                string separator = EncryptedStringTable.LookupString(644);
                licenseData.Email = ServerUrl + separator + ClientId + separator + UserName;
                licenseData.Company = Convert.ToBase64String(Encoding.Unicode.GetBytes(AccessToken));
                // The rebuilt data is saved with the same type handle and machine key used for
                // loading, so a later internal call can read it back.
                SaveState(ref licenseData, Type.GetTypeFromHandle(MetadataResolver.GetTypeHandle(33554520)), false, machineKey);
            }
            bool lockTaken = false;
            object lockObject = null;
            try
            {
                // `lockTaken` is set only once the monitor is acquired, so the `finally` block
                // releases the lock only when it was actually taken.
                Monitor.Enter(lockObject = PendingLock, ref lockTaken);
                if (!isExternalProviderCalled)
                {
                    // `IsRevoked` is checked and set under `PendingLock`, so concurrent callers
                    // start at most one check timer.
                    if (RetrieveKeyFromProvider && !IsRevoked)
                    {
                        IsRevoked = true;
                        // The check timer first fires after 500 ms and then repeats every 500 ms.
                        // The completion handler is attached at the same time so `UnhookRefresh`
                        // can detach it.
                        PeriodicCheckHolder.CheckTimer = new Timer(PeriodicCheckHolder.OnCheck, null, 500, 500);  // every 500ms
                        ActivationStore.Completed += UnhookRefresh;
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

        /// <summary>
        /// One-time handler for `ActivationStore.Completed`. It marks completion and removes itself
        /// from the event, ignoring any error from the removal.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void UnhookRefresh()
        {
            if (!IsCompleted)
            {
                IsCompleted = true;
                try
                {
                    ActivationStore.Completed -= UnhookRefresh;
                }
                catch { }
            }
        }

        /// <summary>
        /// Checks whether the 29-character channel string agrees with a composed key within
        /// `tolerance` mismatches. Only segments whose feature flag is set are counted. If the
        /// first key has more mismatches than `RetryCount`, up to three fallback keys are tried in
        /// turn.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool IsLicenseValid(int tolerance, LicenseSettings settings)
        {
            // Counts differing 4-character segments at offsets 0, 5, 10, 15, 20 and 25, one per
            // enabled flag. For a 29-character string this is six groups with one separator
            // character between each.
            int CountMismatches(string candidate)
            {
                int mismatches = 0;
                // `Substring` throws if `Channel` is shorter than the segment it reads, so a short
                // channel string fails inside this local function.
                if (settings.LogUsage && settings.Channel.Substring(0, 4) != candidate.Substring(0, 4))
                    mismatches++;
                if (settings.AllowNetwork && settings.Channel.Substring(5, 4) != candidate.Substring(5, 4))
                    mismatches++;
                if (settings.AllowTrialReset && settings.Channel.Substring(10, 4) != candidate.Substring(10, 4))
                    mismatches++;
                if (settings.AllowRegistry && settings.Channel.Substring(15, 4) != candidate.Substring(15, 4))
                    mismatches++;
                if (settings.CheckOnline && settings.Channel.Substring(20, 4) != candidate.Substring(20, 4))
                    mismatches++;
                if (settings.AllowOffline && settings.Channel.Substring(25, 4) != candidate.Substring(25, 4))
                    mismatches++;
                return mismatches;
            }

            string key = ComposeKeySecond(settings.AllowNetwork, settings.AllowTrialReset, settings.AllowRegistry, settings.CheckOnline, settings.LogUsage, settings.AllowOffline, true);
            // The first key must be exactly 29 characters, or the check fails outright. Later keys
            // of other lengths keep the previous mismatch count instead.
            if (key.Length != 29)
                return false;

            int mismatchCount = CountMismatches(key);
            // A fallback runs only when the mismatches exceed `RetryCount`. For example, with
            // `RetryCount` 1, a single mismatch keeps the first key.
            if (settings.RetryCount - mismatchCount < 0)
            {
                key = ComposeKeyFirst(settings.AllowNetwork, settings.AllowTrialReset, settings.AllowRegistry, settings.CheckOnline, settings.LogUsage, settings.AllowOffline, true);
                if (key.Length == 29)
                    mismatchCount = CountMismatches(key);

                if (settings.RetryCount - mismatchCount < 0)
                {
                    key = ComposeKeyWithCache(settings.AllowNetwork, settings.AllowTrialReset, settings.AllowRegistry, settings.CheckOnline, settings.LogUsage, settings.AllowOffline, true);
                    if (key.Length == 29)
                        mismatchCount = CountMismatches(key);

                    if (settings.RetryCount - mismatchCount < 0)
                    {
                        // The last fallback needs an exact whole-string match with `GetKeyPrefix`,
                        // excluding one table value. It then clears the count to 0 instead of
                        // counting segments.
                        key = GetKeyPrefix();
                        if (settings.Channel == key && key != EncryptedStringTable.LookupString(648))
                            mismatchCount = 0;
                    }
                }
            }
            // `tolerance`, not `RetryCount`, decides the result. With one mismatch, `tolerance` 0
            // returns false and `tolerance` 1 returns true.
            return tolerance - mismatchCount >= 0;
        }

        /// <summary>
        /// Reads the default registry location and optionally the alternate one first. A candidate
        /// replaces the current data only when its `Flags` is strictly higher, so on a tie the
        /// first source read is kept.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void ReadLicenseSources(ref LicenseData licenseData, string rootPath, bool includeAlternate)
        {
            if (includeAlternate)
                ReadLicenseFromRegistry(ref licenseData, rootPath, AlternateSuffix);
            ReadLicenseFromRegistry(ref licenseData, rootPath, DefaultSuffix);
        }

        /// <summary>
        /// Opens a read-only key under the current user hive, tries to decrypt one stored value
        /// into a new `LicenseData`, and keeps it only if nothing was loaded yet or its `Flags` is
        /// higher. Any error leaves `licenseData` unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void ReadLicenseFromRegistry(ref LicenseData licenseData, string rootPath, string suffix)
        {
            try
            {
                string primaryRoot = LicenseConstants.SettingKey01;
                string secondaryRoot = LicenseConstants.SettingKey03;
                string subKeyPath = suffix + EncryptedStringTable.LookupString(644);
                RegistryKey hive = Registry.CurrentUser;
                RegistryKey registryKey = null;
                // With no explicit root, the primary root is tried first and the secondary root
                // only when the primary key is missing.
                if (rootPath == null)
                {
                    registryKey = hive.OpenSubKey(primaryRoot + subKeyPath, false);
                    if (registryKey == null)
                        registryKey = hive.OpenSubKey(secondaryRoot + subKeyPath, false);
                }
                else
                {
                    registryKey = hive.OpenSubKey(rootPath + subKeyPath, false);
                }
                if (registryKey != null)
                {
                    LicenseData candidate = new LicenseData();
                    candidate.TryDecryptAndParse((string)registryKey.GetValue(EncryptedStringTable.LookupString(652)), EncryptionKey, EncryptionIv);
                    // When no data was loaded yet the candidate is adopted directly. The following
                    // comparison is then against itself and changes nothing.
                    if (licenseData == null)
                        licenseData = candidate;
                    if (candidate.Flags > licenseData.Flags)
                        licenseData = candidate;
                }
            }
            catch
            {
            }
        }
    }
}
