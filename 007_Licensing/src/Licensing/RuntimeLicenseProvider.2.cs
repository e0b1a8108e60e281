/*
 * Supplies a xorshift-style pseudo-random generator and the runtime license checks of
 * RuntimeLicenseProvider. Every random method advances the same four shared words (stateValue,
 * stateSecond, stateThird, stateFourth), so calls to different methods interleave into one
 * sequence. TryVerifyLicenseBlob and TryValidateRemote send a nonce-tagged request, check the
 * signed reply, and start a periodic session timer, or else set result and optionally report
 * through ReportLicenseError or ReportLicenseExpiry, which can show a message, disable the main
 * window or end the process. RefreshLicense and the Load* methods gather stored key records from
 * the registry and files, keep the one with the highest Revision, and regenerate and save keys
 * when none is usable.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.ServiceModel;
using System.Text;
using System.Threading;
using App.Resources2;
using LicenseLocking;

namespace Licensing
{
    internal partial class RuntimeLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// One xorshift step: t = s0 ^ (s0 &lt;&lt; 11), the words shift down one place, and the
        /// new fourth word is s3 ^ (s3 &gt;&gt; 19) ^ t ^ (t &gt;&gt; 8). Only the low 31 bits are
        /// kept. A result equal to 0x7FFFFFFF is discarded and drawn again, so the value returned
        /// lies in 0 to int.MaxValue - 1.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextInt()
        {
            uint temp = stateValue ^ (stateValue << 11);
            stateValue = stateSecond;
            stateSecond = stateThird;
            stateThird = stateFourth;
            stateFourth = stateFourth ^ (stateFourth >> 19) ^ (temp ^ (temp >> 8));
            // Masking off the top bit makes the cast to int non-negative.
            uint result = stateFourth & 0x7FFFFFFF;
            if (result == 0x7FFFFFFF)
            {
                return NextInt();
            }
            return (int)result;
        }

        /// <summary>
        /// Returns a value in [0, maxValue): the masked 31-bit word times 4.656612873077393E-10 is
        /// always below 1, and scaling by maxValue then truncating stays below maxValue. Example:
        /// low bits 0x40000000 give 0.5, and with maxValue 10 the result is 5. A maxValue of 0
        /// always gives 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextIntBelow(int maxValue)
        {
            if (maxValue < 0)
            {
                // A negative bound throws, with the bad value placed between two embedded strings
                // in the message.
                throw new Exception(EmbeddedStringLoader.LookupString(132) + maxValue.ToString() + EmbeddedStringLoader.LookupString(136));
            }
            else
            {
                uint temp = stateValue ^ (stateValue << 11);
                stateValue = stateSecond;
                stateSecond = stateThird;
                stateThird = stateFourth;
                // The assignment to stateFourth runs inside the expression, so the state advances
                // before the mask and scaling are applied.
                return (int)(4.656612873077393E-10 * (double)(0x7FFFFFFF & (int)(stateFourth = stateFourth ^ (stateFourth >> 19) ^ (temp ^ (temp >> 8)))) * (double)maxValue);
            }
        }

        /// <summary>
        /// Any value outside [minValue, maxValue] from NextIntInRange is replaced by maxValue. The
        /// scaling there normally yields values from minValue up to just below maxValue.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextIntClamped(int minValue, int maxValue)
        {
            int value = NextIntInRange(minValue, maxValue);
            if (value < minValue || value > maxValue)
            {
                return maxValue;
            }
            return value;
        }

        /// <summary>
        /// Maps one xorshift step onto [minValue, maxValue). Example: min 5, max 15 and a fraction
        /// of 0.5 give 5 + (int)(0.5 * 10) = 10. If minValue is greater than maxValue it throws
        /// before the state advances.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private int NextIntInRange(int minValue, int maxValue)
        {
            if (minValue > maxValue)
            {
                throw new Exception(EmbeddedStringLoader.LookupString(140));
            }
            else
            {
                uint temp = stateValue ^ (stateValue << 11);
                stateValue = stateSecond;
                stateSecond = stateThird;
                stateThird = stateFourth;
                // The int subtraction wraps negative when the span exceeds int.MaxValue, e.g. min
                // -2,000,000,000 and max 2,000,000,000, which selects the wide branch below.
                int range = maxValue - minValue;
                if (range < 0)
                {
                    // The wide branch uses all 32 unmasked bits scaled by 2.3283064365386963E-10,
                    // which keeps the fraction below 1, and takes the span from long arithmetic,
                    // 4,000,000,000 in the example, so it does not overflow.
                    return minValue + (int)(2.3283064365386963E-10 * (double)(stateFourth = stateFourth ^ (stateFourth >> 19) ^ (temp ^ (temp >> 8))) * ((double)((long)maxValue - (long)minValue)));
                }
                else
                {
                    // The normal branch matches NextIntBelow, offset by minValue.
                    return minValue + (int)(4.656612873077393E-10 * (double)(0x7FFFFFFF & (int)(stateFourth = stateFourth ^ (stateFourth >> 19) ^ (temp ^ (temp >> 8)))) * (double)range);
                }
            }
        }

        /// <summary>
        /// Returns a double in [0, 1) built from the low 31 bits of one step.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal double NextDouble()
        {
            uint temp = stateValue ^ (stateValue << 11);
            stateValue = stateSecond;
            stateSecond = stateThird;
            stateThird = stateFourth;
            return 4.656612873077393E-10 * (double)(0x7FFFFFFF & (int)(stateFourth = stateFourth ^ (stateFourth >> 19) ^ (temp ^ (temp >> 8))));
        }

        /// <summary>
        /// Fills buffer with generator output, writing each 32-bit word low byte first and using
        /// one step for each 4 bytes or partial group. Example: for length 6, limit is 3, so the
        /// loop writes bytes 0 to 3, and one extra step supplies bytes 4 and 5, discarding its two
        /// high bytes. An empty buffer leaves the state unchanged, and a null buffer throws at
        /// buffer.Length.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal void FillRandomBytes(byte[] buffer)
        {
            // The state is worked on in locals and written back once at the end.
            uint s0 = stateValue;
            uint s1 = stateSecond;
            uint s2 = stateThird;
            uint s3 = stateFourth;
            int index = 0;
            uint temp;
            // Length - 3 ensures index + 3 is in range for every loop pass.
            int limit = buffer.Length - 3;
            while (index < limit)
            {
                temp = s0 ^ (s0 << 11);
                s0 = s1;
                s1 = s2;
                s2 = s3;
                s3 = s3 ^ (s3 >> 19) ^ (temp ^ (temp >> 8));
                buffer[index++] = (byte)s3;
                buffer[index++] = (byte)(s3 >> 8);
                buffer[index++] = (byte)(s3 >> 16);
                buffer[index++] = (byte)(s3 >> 24);
            }
            // One to three trailing bytes take the low bytes of one further step, nesting each
            // write behind a bounds check.
            if (index < buffer.Length)
            {
                temp = s0 ^ (s0 << 11);
                s0 = s1;
                s1 = s2;
                s2 = s3;
                s3 = s3 ^ (s3 >> 19) ^ (temp ^ (temp >> 8));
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
            // Without this write-back the next call would repeat the same bytes.
            stateValue = s0;
            stateSecond = s1;
            stateThird = s2;
            stateFourth = s3;
        }

        /// <summary>
        /// Returns the full 32-bit word of one step, with no masking or rejection.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal uint NextUInt()
        {
            uint temp = stateValue ^ (stateValue << 11);
            stateValue = stateSecond;
            stateSecond = stateThird;
            stateThird = stateFourth;
            return stateFourth = stateFourth ^ (stateFourth >> 19) ^ (temp ^ (temp >> 8));
        }

        /// <summary>
        /// Like NextInt but without rejection, so it can return int.MaxValue.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal int NextPositiveInt()
        {
            uint temp = stateValue ^ (stateValue << 11);
            stateValue = stateSecond;
            stateSecond = stateThird;
            stateThird = stateFourth;
            return 0x7FFFFFFF & (int)(stateFourth = stateFourth ^ (stateFourth >> 19) ^ (temp ^ (temp >> 8)));
        }

        /// <summary>
        /// Produces one bit per call from a cached word in stateFifth, and reads 32 bits per state
        /// advance. rngBitMask walks from the top bit down. When it has reached 1, the next call
        /// draws a fresh word, resets the mask to 0x80000000 and tests the top bit. A clear bit
        /// returns true.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal bool NextBool()
        {
            if (rngBitMask == 1U)
            {
                uint temp = stateValue ^ (stateValue << 11);
                stateValue = stateSecond;
                stateSecond = stateThird;
                stateThird = stateFourth;
                stateFifth = stateFourth = stateFourth ^ (stateFourth >> 19) ^ (temp ^ (temp >> 8));
                rngBitMask = 0x80000000;
                return (stateFifth & rngBitMask) == 0U;
            }
            // The mask shifts before the test, so the call after a reload tests bit 30.
            return (stateFifth & (rngBitMask >>= 1)) == 0U;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void NoOp()
        {
        }

        /// <summary>
        /// Timer handler that ends its own process with exit code 1 when less than one second
        /// separates this tick from the previous one. File times count 100-nanosecond units, so
        /// 10000000 is one second, and Math.Abs makes a backward clock jump inside that window
        /// count too. lastCheckTime is then updated for the next tick.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnClockTick(object sender, System.Timers.ElapsedEventArgs args)
        {
            if (Math.Abs(DateTime.Now.ToFileTimeUtc() - lastCheckTime.ToFileTimeUtc()) < 10000000L)
            {
                TerminateProcess(GetCurrentProcess(), 1);
            }
            lastCheckTime = DateTime.Now;
        }

        /// <summary>
        /// Compares count bytes of first from firstOffset with second from secondOffset. A range
        /// that would run past either array's end returns false instead of throwing, and a count of
        /// 0 returns true. The nonce check calls it with offsets 0 and 1 and a count of 8.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool BytesMatchAt(byte[] first, byte[] second, int firstOffset, int secondOffset, int count)
        {
            if ((firstOffset + count) > first.Length || (secondOffset + count) > second.Length)
            {
                return false;
            }
            for (int index = 0; index < count; index++)
            {
                if (first[firstOffset + index] != second[secondOffset + index])
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// The flags choose the response: IsProfessional shows RegionCode through ShowMessage.
        /// IsStudent together with IsProfessional first disables the main window, and first starts
        /// a timer when IsLicensed. IsStudent on its own, or after the message, terminates the
        /// process with code 1. With neither flag set nothing happens.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void ReportLicenseError(LicenseConfig config)
        {
            if (config.IsProfessional)
            {
                string str = config.RegionCode;
                if (config.IsStudent)
                {
                    if (IsLicensed)
                    {
                        // The static ActiveTimer field keeps the timer referenced so it is not
                        // collected. It first fires after Status milliseconds, then every 30
                        // seconds.
                        TimerCallbackHost.ActiveTimer = new Timer(new TimerCallbackHost().OnTimer, null, Status, 30000);
                    }
                    try
                    {
                        // Failures from EnableWindow, e.g. with no main window handle, are
                        // swallowed so the message is still shown.
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                    }
                    catch { }
                }
                ShowMessage(str);
            }
            if (config.IsStudent)
            {
                try
                {
                    TerminateProcess(GetCurrentProcess(), 1);
                }
                catch { }
            }
        }

        /// <summary>
        /// Same sequence as ReportLicenseError, but gated by IsPremium and showing SupportLevel as
        /// the message text.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void ReportLicenseExpiry(LicenseConfig config)
        {
            if (config.IsPremium)
            {
                string str = config.SupportLevel;
                if (config.IsStudent)
                {
                    if (IsLicensed)
                    {
                        TimerCallbackHost.ActiveTimer = new Timer(new TimerCallbackHost().OnTimer, null, Status, 30000);
                    }
                    try
                    {
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                    }
                    catch { }
                }
                ShowMessage(str);
            }
            if (config.IsStudent)
            {
                try
                {
                    TerminateProcess(GetCurrentProcess(), 1);
                }
                catch { }
            }
        }

        /// <summary>
        /// Checks a license payload through KeyedTransform keyed by config.LicenseeName. Outcomes:
        /// a reply starting with 1, or a decrypted body not starting with 0, sets Expired. An empty
        /// reply, a failed signature, a nonce mismatch or any exception sets Invalid. Each failure
        /// reports through messages unless silent and returns false. Success leaves result
        /// untouched and returns true.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool TryVerifyLicenseBlob(byte[] key, byte[] iv, byte[] payload, LicenseConfig config, LicenseConfig messages, ref LicenseInfo result, bool silent)
        {
            try
            {
                // A fresh 8-byte nonce makes each request unique. The reply must echo it, so a
                // recorded old reply fails the check below.
                byte[] nonce = new byte[8];
                using (RandomNumberGenerator random = RandomNumberGenerator.Create())
                {
                    random.GetBytes(nonce);
                }
                ulong nonceValue = BitConverter.ToUInt64(nonce, 0);
                byte[] machineKey = Encoding.Unicode.GetBytes(BuildLicenseKeyFallback(true, true, true, true, true, true, true));
                byte[] lengthBytes = BitConverter.GetBytes(payload.Length);
                // Layout: byte 0 is 0, bytes 1 to 8 are the nonce, byte 9 is the machine key
                // length, bytes 10 to 13 are the payload length, then the key from 14, then the
                // payload. Example: a 58-byte key and a 100-byte payload give 172 bytes, with the
                // payload starting at 72.
                byte[] request = new byte[14 + machineKey.Length + payload.Length];
                request[0] = 0;
                Array.Copy(nonce, 0, request, 1, 8);
                // Convert.ToByte throws OverflowException for a key longer than 255 bytes, which
                // the catch turns into Invalid.
                request[9] = Convert.ToByte(machineKey.Length);
                Array.Copy(lengthBytes, 0, request, 10, 4);
                Array.Copy(machineKey, 0, request, 14, machineKey.Length);
                Array.Copy(payload, 0, request, 14 + machineKey.Length, payload.Length);
                KeyedTransform transform = new KeyedTransform(config.LicenseeName);
                byte[] response = transform.ActivateBytes(request);
                // The first byte of the raw reply is tested before decryption, so an expiry answer
                // needs no decryption.
                if (response != null && response.Length > 0 && response[0] == 1)
                {
                    result = LicenseInfo.Expired;
                    if (!silent)
                    {
                        ReportLicenseExpiry(messages);
                    }
                    return false;
                }
                if (response == null || response.Length == 0)
                {
                    result = LicenseInfo.Invalid;
                    if (!silent)
                    {
                        ReportLicenseError(messages);
                    }
                    return false;
                }
                // The reply is decrypted in CBC mode with the caller's key and iv. Bad padding or
                // a wrong key throws, which leads to Invalid.
                byte[] decrypted = new byte[0];
                SymmetricAlgorithm cipher = EmbeddedStringLoader.CreateCipher();
                cipher.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = cipher.CreateDecryptor(key, iv);
                MemoryStream output = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
                cryptoStream.Write(response, 0, response.Length);
                cryptoStream.FlushFinalBlock();
                decrypted = output.ToArray();
                output.Close();
                cryptoStream.Close();
                // The plain text must pass messages.VerifyPayload before any of its fields are
                // trusted.
                if (messages.VerifyPayload(decrypted))
                {
                    MemoryStream stream = new MemoryStream(decrypted);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0;
                    // Decrypted layout: an Int32 signature length, the signature bytes, then the
                    // body, whose size is the stream length minus 4 minus the signature length.
                    byte[] signature = reader.ReadBytes(reader.ReadInt32());
                    byte[] body = reader.ReadBytes((int)(stream.Length - 4 - signature.Length));
                    reader.Close();
                    if (body.Length > 0 && body[0] == 0)
                    {
                        // body[1..8] must equal the nonce sent in this request.
                        if (BytesMatchAt(nonce, body, 0, 1, 8))
                        {
                            // Body fields: a 16-byte Guid at offset 9, seats as Int32 at 25, and
                            // interval in seconds as Int32 at 29. A body shorter than 33 bytes
                            // throws here and ends as Invalid.
                            byte[] sessionBytes = new byte[16];
                            Array.Copy(body, 9, sessionBytes, 0, 16);
                            Guid sessionId = new Guid(sessionBytes);
                            int seats = BitConverter.ToInt32(body, 25);
                            int interval = BitConverter.ToInt32(body, 29);
                            // Any earlier validator's timer is disposed before the static Instance
                            // is replaced, so two timers never check at once.
                            if (LicenseValidator2.Instance != null)
                            {
                                LicenseValidator2.Instance.DisposeTimer();
                            }
                            LicenseValidator2.Instance = new LicenseValidator2(nonceValue, machineKey, sessionId, seats, config.LicenseeName, interval, messages);
                            // CheckExpiry first runs after interval seconds and then repeats at
                            // that period. Example: interval 60 gives 60000 ms.
                            LicenseValidator2.Instance.ExpiryTimer = new Timer(LicenseValidator2.Instance.CheckExpiry, null, interval * 1000, interval * 1000);
                            return true;
                        }
                        else
                        {
                            result = LicenseInfo.Invalid;
                            if (!silent)
                            {
                                ReportLicenseError(messages);
                            }
                            return false;
                        }
                    }
                    else
                    {
                        result = LicenseInfo.Expired;
                        if (!silent)
                        {
                            ReportLicenseExpiry(messages);
                        }
                        return false;
                    }
                }
                else
                {
                    result = LicenseInfo.Invalid;
                    if (!silent)
                    {
                        ReportLicenseError(messages);
                    }
                    return false;
                }
            }
            catch (Exception)
            {
                // Any exception in building, sending, decrypting or parsing counts as Invalid.
                result = LicenseInfo.Invalid;
                if (!silent)
                {
                    ReportLicenseError(messages);
                }
                return false;
            }
        }

        /// <summary>
        /// On process exit the remote session gets a final OnTimerTick(true). Exceptions are
        /// swallowed so shutdown continues.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnProcessExit(object sender, EventArgs args)
        {
            try
            {
                if (RemoteLicenseSession.Instance != null)
                {
                    RemoteLicenseSession.Instance.OnTimerTick(true);
                }
            }
            catch { }
        }

        /// <summary>
        /// Same checks and outcomes as TryVerifyLicenseBlob, but the request goes over a WCF
        /// net.tcp channel to the URI in config.ProductName. The reply is checked with
        /// LicenseConfig.ValidateLicense without decryption. On success the open service channel
        /// and factory pass to RemoteLicenseSession.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool TryValidateRemote(byte[] key, byte[] iv, LicenseConfig config, LicenseConfig messages, ref LicenseInfo result, bool silent)
        {
            try
            {
                // hasCache ensures OnProcessExit is subscribed only once, even across repeated or
                // failed calls. Otherwise the session would be ticked several times at exit.
                if (!hasCache)
                {
                    hasCache = true;
                    AppDomain.CurrentDomain.ProcessExit += OnProcessExit;
                }
                byte[] nonce = new byte[8];
                using (RandomNumberGenerator random = RandomNumberGenerator.Create())
                {
                    random.GetBytes(nonce);
                }
                ulong nonceValue = BitConverter.ToUInt64(nonce, 0);
                byte[] machineKey = Encoding.Unicode.GetBytes(BuildLicenseKeyFallback(true, true, true, true, true, true, true));
                byte[] machineName = Encoding.Unicode.GetBytes(Environment.MachineName);
                // Layout: byte 0 is 0, the nonce at 1 to 8, the key length at 9, the key from 10,
                // then one length byte and the UTF-16 machine name. Example: a 58-byte key and
                // "PC1" (6 bytes) give 75 bytes, with the name length at 68 and the name at 69.
                byte[] request = new byte[11 + machineKey.Length + machineName.Length];
                request[0] = 0;
                Array.Copy(nonce, 0, request, 1, 8);
                request[9] = Convert.ToByte(machineKey.Length);
                Array.Copy(machineKey, 0, request, 10, machineKey.Length);
                request[10 + machineKey.Length] = Convert.ToByte(machineName.Length);
                Array.Copy(machineName, 0, request, 11 + machineKey.Length, machineName.Length);
                // A malformed URI or an unreachable endpoint throws here or at ProcessBlob, and
                // the catch turns that into Invalid.
                EndpointAddress address = new EndpointAddress(new Uri(config.ProductName));
                ChannelFactory<IBlobService> factory = new ChannelFactory<IBlobService>(new NetTcpBinding(), address);
                IBlobService service = factory.CreateChannel();
                byte[] response = service.ProcessBlob(request);
                if (response != null && response.Length > 0 && response[0] == 1)
                {
                    result = LicenseInfo.Expired;
                    if (!silent)
                    {
                        ReportLicenseExpiry(messages);
                    }
                    return false;
                }
                if (response == null || response.Length == 0)
                {
                    result = LicenseInfo.Invalid;
                    if (!silent)
                    {
                        ReportLicenseError(messages);
                    }
                    return false;
                }
                byte[] data = response;
                if (LicenseConfig.ValidateLicense(data))
                {
                    MemoryStream stream = new MemoryStream(data);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0;
                    byte[] signature = reader.ReadBytes(reader.ReadInt32());
                    byte[] body = reader.ReadBytes((int)(stream.Length - 4 - signature.Length));
                    reader.Close();
                    if (body.Length > 0 && body[0] == 0)
                    {
                        if (BytesMatchAt(nonce, body, 0, 1, 8))
                        {
                            byte[] sessionBytes = new byte[16];
                            Array.Copy(body, 9, sessionBytes, 0, 16);
                            Guid sessionId = new Guid(sessionBytes);
                            int seats = BitConverter.ToInt32(body, 25);
                            int interval = BitConverter.ToInt32(body, 29);
                            // Disposing the previous session's timer first prevents two sessions
                            // from ticking at once.
                            if (RemoteLicenseSession.Instance != null)
                            {
                                RemoteLicenseSession.Instance.DisposeTimer();
                            }
                            RemoteLicenseSession.Instance = new RemoteLicenseSession(nonceValue, machineKey, sessionId, seats, config.ProductName, interval, messages, service, factory);
                            // OnTimerTick repeats every interval seconds for as long as this
                            // session stays the static Instance.
                            RemoteLicenseSession.Instance.ExpiryTimer = new Timer(RemoteLicenseSession.Instance.OnTimerTick, null, interval * 1000, interval * 1000);
                            return true;
                        }
                        else
                        {
                            result = LicenseInfo.Invalid;
                            if (!silent)
                            {
                                ReportLicenseError(messages);
                            }
                            return false;
                        }
                    }
                    else
                    {
                        result = LicenseInfo.Expired;
                        if (!silent)
                        {
                            ReportLicenseExpiry(messages);
                        }
                        return false;
                    }
                }
                else
                {
                    result = LicenseInfo.Invalid;
                    if (!silent)
                    {
                        ReportLicenseError(messages);
                    }
                    return false;
                }
            }
            catch (Exception)
            {
                result = LicenseInfo.Invalid;
                if (!silent)
                {
                    ReportLicenseError(messages);
                }
                return false;
            }
        }

        /// <summary>
        /// BackgroundWorker handler that always forces a full refresh.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnBackgroundWork(object sender, DoWorkEventArgs args)
        {
            RefreshLicense(true);
        }

        /// <summary>
        /// Runs once per process unless force is set. hasOwner is set before any work, so later
        /// unforced calls return at once. The key name from BuildLicenseKey(false) is looked up in
        /// the registry, beside the resolved owner type's assembly and by LoadRecordFromFile. Each
        /// keeps whichever record has the highest Revision.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void RefreshLicense(bool force)
        {
            if (!hasOwner || force)
            {
                hasOwner = true;
                string str = "";
                bool flag = false;
                UsageState state = null;
                try
                {
                    str = BuildLicenseKey(false);
                    LoadFromRegistry(ref state, null, str);
                    LoadFromFilesystem(ref state, Type.GetTypeFromHandle(g.HandleResolver.ResolveTypeHandle(33554455)), str);
                    LoadRecordFromFile(ref state, null, str);
                    // Stored keys are reused only on unforced calls. A forced call always rebuilds
                    // and saves them.
                    if (!force && state != null && state.Keys != null && state.Keys.Length > 0)
                    {
                        // Keys holds three backslash-separated parts. Fewer than three parts, or
                        // bad Base64 in EditionData, throws into the catch below with flag still
                        // false, so the keys are regenerated.
                        string[] parts = state.Keys.Split(new char[] { '\\' }, StringSplitOptions.RemoveEmptyEntries);
                        CachedKeyOne = parts[0].Trim();
                        CachedKeyTwo = parts[1].Trim();
                        CachedKeyThree = parts[2].Trim();
                        LicenseEdition = Encoding.Unicode.GetString(Convert.FromBase64String(state.EditionData));
                        flag = true;
                    }
                }
                catch { }
                // This particular ReadLicenseState value discards any loaded keys and forces
                // regeneration.
                if (ReadLicenseState() == 1718264361)
                {
                    flag = false;
                }
                // Regeneration builds the three keys from the three builders. LicenseEdition takes
                // the first non-empty of cachedSystemSerial, dataPath and cachedProcessorId, and
                // keeps its previous value if all three are empty.
                if (!flag)
                {
                    CachedKeyOne = BuildLicenseKey(true, true, true, true, true, true, false);
                    CachedKeyTwo = BuildLicenseKeyVariant(true, true, true, true, true, true, false);
                    CachedKeyThree = BuildLicenseKeyFallback(true, true, true, true, true, true, false);
                    if (cachedSystemSerial != null && cachedSystemSerial.Length > 0)
                    {
                        LicenseEdition = cachedSystemSerial;
                    }
                    else if (dataPath != null && dataPath.Length > 0)
                    {
                        LicenseEdition = dataPath;
                    }
                    else if (cachedProcessorId != null && cachedProcessorId.Length > 0)
                    {
                        LicenseEdition = cachedProcessorId;
                    }
                    if (state == null)
                    {
                        state = new UsageState();
                    }
                    // Parts are joined with embedded string 144, while loading splits on '\\'. The
                    // two must agree for a saved record to read back as three keys.
                    state.Keys = CachedKeyOne + EmbeddedStringLoader.LookupString(144) + CachedKeyTwo + EmbeddedStringLoader.LookupString(144) + CachedKeyThree;
                    // EditionData is stored as Base64 of the UTF-16 bytes, the reverse of the
                    // decoding used when loading.
                    state.EditionData = Convert.ToBase64String(Encoding.Unicode.GetBytes(LicenseEdition));
                    SaveLicense(ref state, Type.GetTypeFromHandle(g.HandleResolver.ResolveTypeHandle(33554455)), false, str);
                }
                bool lockTaken = false;
                try
                {
                    // The lockTaken pattern releases lockObject only if Enter actually succeeded.
                    Monitor.Enter(lockObject, ref lockTaken);
                    if (!force)
                    {
                        // Only the first unforced call that reused stored keys starts the 500 ms
                        // repeating RefreshScheduler timer and subscribes to SessionChanged.
                        // hasEdition stops a second start.
                        if (flag && !hasEdition)
                        {
                            hasEdition = true;
                            RefreshScheduler.RefreshTimer = new Timer(RefreshScheduler.InitializeOnce, null, 500, 500);
                            LicenseSession.SessionChanged += DetachRefreshHandler;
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

        /// <summary>
        /// On the first SessionChanged event the handler removes itself. isLocked turns later calls
        /// into no-ops.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void DetachRefreshHandler()
        {
            if (!isLocked)
            {
                isLocked = true;
                try
                {
                    LicenseSession.SessionChanged -= DetachRefreshHandler;
                }
                catch { }
            }
        }

        /// <summary>
        /// Compares config.EditionName with a 29-character generated key of six 4-character groups
        /// at offsets 0, 5, 10, 15, 20 and 25. Each group counts only when its flag is set. When
        /// more groups differ than MinorVersion allows, it retries with the variant builder, then
        /// BuildLicenseKey, then an exact GetKeyPrefix match. The result is allowance &gt;= the
        /// last mismatch count. A first key that is not 29 characters returns false.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool IsWithinAllowance(int allowance, LicenseConfig config)
        {
            string str = BuildLicenseKeyFallback(config.IsSupportIncluded, config.IsUpgradeable, config.IsBundled, config.IsUnlimitedSeats, config.IsNetworked, config.IsMaintenance, true);
            if (str.Length == 29)
            {
                int mismatches = 0;
                // Each enabled group needs EditionName to be at least as long as that group's end.
                // A shorter name throws ArgumentOutOfRangeException, which this method does not
                // catch.
                if (config.IsNetworked && config.EditionName.Substring(0, 4) != str.Substring(0, 4))
                {
                    mismatches++;
                }
                if (config.IsSupportIncluded && config.EditionName.Substring(5, 4) != str.Substring(5, 4))
                {
                    mismatches++;
                }
                if (config.IsUpgradeable && config.EditionName.Substring(10, 4) != str.Substring(10, 4))
                {
                    mismatches++;
                }
                if (config.IsBundled && config.EditionName.Substring(15, 4) != str.Substring(15, 4))
                {
                    mismatches++;
                }
                if (config.IsUnlimitedSeats && config.EditionName.Substring(20, 4) != str.Substring(20, 4))
                {
                    mismatches++;
                }
                if (config.IsMaintenance && config.EditionName.Substring(25, 4) != str.Substring(25, 4))
                {
                    mismatches++;
                }
                // Example: MinorVersion 1 with 2 mismatches gives -1, so the variant key is tried.
                // If it differs in 1 group, 1 - 1 = 0 stops the retries, and an allowance of 2
                // then returns true.
                if (config.MinorVersion - mismatches < 0)
                {
                    str = BuildLicenseKeyVariant(config.IsSupportIncluded, config.IsUpgradeable, config.IsBundled, config.IsUnlimitedSeats, config.IsNetworked, config.IsMaintenance, true);
                    // If a later key is not 29 characters, mismatches keeps the count from the
                    // previous stage.
                    if (str.Length == 29)
                    {
                        mismatches = 0;
                        if (config.IsNetworked && config.EditionName.Substring(0, 4) != str.Substring(0, 4))
                        {
                            mismatches++;
                        }
                        if (config.IsSupportIncluded && config.EditionName.Substring(5, 4) != str.Substring(5, 4))
                        {
                            mismatches++;
                        }
                        if (config.IsUpgradeable && config.EditionName.Substring(10, 4) != str.Substring(10, 4))
                        {
                            mismatches++;
                        }
                        if (config.IsBundled && config.EditionName.Substring(15, 4) != str.Substring(15, 4))
                        {
                            mismatches++;
                        }
                        if (config.IsUnlimitedSeats && config.EditionName.Substring(20, 4) != str.Substring(20, 4))
                        {
                            mismatches++;
                        }
                        if (config.IsMaintenance && config.EditionName.Substring(25, 4) != str.Substring(25, 4))
                        {
                            mismatches++;
                        }
                    }
                    if (config.MinorVersion - mismatches < 0)
                    {
                        str = BuildLicenseKey(config.IsSupportIncluded, config.IsUpgradeable, config.IsBundled, config.IsUnlimitedSeats, config.IsNetworked, config.IsMaintenance, true);
                        if (str.Length == 29)
                        {
                            mismatches = 0;
                            if (config.IsNetworked && config.EditionName.Substring(0, 4) != str.Substring(0, 4))
                            {
                                mismatches++;
                            }
                            if (config.IsSupportIncluded && config.EditionName.Substring(5, 4) != str.Substring(5, 4))
                            {
                                mismatches++;
                            }
                            if (config.IsUpgradeable && config.EditionName.Substring(10, 4) != str.Substring(10, 4))
                            {
                                mismatches++;
                            }
                            if (config.IsBundled && config.EditionName.Substring(15, 4) != str.Substring(15, 4))
                            {
                                mismatches++;
                            }
                            if (config.IsUnlimitedSeats && config.EditionName.Substring(20, 4) != str.Substring(20, 4))
                            {
                                mismatches++;
                            }
                            if (config.IsMaintenance && config.EditionName.Substring(25, 4) != str.Substring(25, 4))
                            {
                                mismatches++;
                            }
                        }
                        if (config.MinorVersion - mismatches < 0)
                        {
                            str = GetKeyPrefix();
                            // An exact match with the key prefix clears every mismatch, unless the
                            // prefix equals embedded string 148.
                            if (config.EditionName == str && str != EmbeddedStringLoader.LookupString(148))
                            {
                                mismatches = 0;
                            }
                        }
                    }
                }
                // allowance is compared separately from the MinorVersion threshold that drove the
                // retries.
                if (allowance - mismatches < 0)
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
        /// Loads the WarningMessage-named record first, when asked, then the ErrorMessage one.
        /// Since replacement needs a strictly higher Revision, a tie keeps the warning record.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadLicenseKeys(ref UsageState state, string registryPath, bool includeWarning)
        {
            if (includeWarning)
            {
                LoadFromRegistry(ref state, registryPath, WarningMessage);
            }
            LoadFromRegistry(ref state, registryPath, ErrorMessage);
        }

        /// <summary>
        /// Reads only from HKEY_CURRENT_USER. The subkey is registryPath, or RegistryRoot falling
        /// back to RegistryRootAlt, followed by keyName and embedded string 144. The value named by
        /// string 152 is decoded with ResultBytes and KeyBytes.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadFromRegistry(ref UsageState state, string registryPath, string keyName)
        {
            try
            {
                string root = MessageTokens.RegistryRoot;
                string rootAlt = MessageTokens.RegistryRootAlt;
                string suffix = keyName + EmbeddedStringLoader.LookupString(144);
                Microsoft.Win32.RegistryKey hive = null;
                hive = Microsoft.Win32.Registry.CurrentUser;
                Microsoft.Win32.RegistryKey key = null;
                if (registryPath == null)
                {
                    key = hive.OpenSubKey(root + suffix, false);
                    if (key == null)
                    {
                        key = hive.OpenSubKey(rootAlt + suffix, false);
                    }
                }
                else
                {
                    key = hive.OpenSubKey(registryPath + suffix, false);
                }
                if (key != null)
                {
                    UsageState record = new UsageState();
                    record.Load((string)key.GetValue(EmbeddedStringLoader.LookupString(152)), ResultBytes, KeyBytes);
                    // The record is adopted when nothing is held yet, or when its Revision is
                    // strictly higher than the current one.
                    if (state == null)
                    {
                        state = record;
                    }
                    if (record.Revision > state.Revision)
                    {
                        state = record;
                    }
                }
            }
            catch { }
        }

        /// <summary>
        /// Uses keyName as the file name, or ErrorMessage when keyName is null or empty. It first
        /// reads the file beside ownerType's assembly, when that path exists, then scans the
        /// Personal folder and qualifying drives. Each source replaces state only when its Revision
        /// is higher.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadFromFilesystem(ref UsageState state, Type ownerType, string keyName)
        {
            string str = ErrorMessage;
            if (keyName != null && keyName.Length > 0)
            {
                str = keyName;
            }
            try
            {
                // The assembly path is checked to be non-empty and existing before its directory
                // is searched.
                if (EmbeddedStringLoader.GetAssemblyPath(ownerType.Assembly).ToString().Length > 0 && File.Exists(EmbeddedStringLoader.GetAssemblyPath(ownerType.Assembly).ToString()))
                {
                    UsageState record = new UsageState();
                    string content = ReadFileSafely(Path.GetDirectoryName(EmbeddedStringLoader.GetAssemblyPath(ownerType.Assembly).ToString()), str);
                    if (content != null && content.Length > 0)
                    {
                        record.Load(content, ResultBytes, KeyBytes);
                        if (state == null)
                        {
                            state = record;
                        }
                        if (record.Revision > state.Revision)
                        {
                            state = record;
                        }
                    }
                }
            }
            catch { }
            try
            {
                // The marker comes from the first UTF-8 byte of the name. Values above 26 keep
                // only their low 4 bits, and 64 is then added, so markers fall in 64 to 90.
                // Example: 'R' (0x52) gives 2, so the marker is 66. An empty name makes the
                // indexing throw, and the outer catch then skips every scan.
                int marker = Encoding.UTF8.GetBytes(str)[0];
                marker &= 0xFF;
                if (marker > 26)
                {
                    marker &= 0x0F;
                }
                marker += 64;
                ScanDirectoryForRecord(Environment.GetFolderPath(Environment.SpecialFolder.Personal), str, marker, ref state);
                DriveInfo[] drives = DriveInfo.GetDrives();
                for (int i = 0; i < drives.Length; i++)
                {
                    // Each drive has its own try, so a drive that is not ready or is unreadable
                    // does not stop the rest.
                    try
                    {
                        // Only drives whose format equals string 156 and whose upper-cased drive
                        // type equals string 160 are scanned.
                        if (drives[i].IsReady && drives[i].DriveFormat == EmbeddedStringLoader.LookupString(156) && drives[i].DriveType.ToString().ToUpper() == EmbeddedStringLoader.LookupString(160))
                        {
                            ScanDirectoryForRecord(drives[i].Name, str, marker, ref state);
                        }
                    }
                    catch { }
                }
            }
            catch { }
        }
    }
}
