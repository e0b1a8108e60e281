/*
 * Holds a random generator and the licence checks that share this class. Four state words StateA
 * to StateD step a xorshift sequence, and StateE with a moving bit mask hands out single bits. The
 * server and service validators send a request tagged with a random nonce and check that the
 * verified reply echoes it. On success they replace the current polling session and start its
 * timer; on failure they set the result and, unless silent, report. LoadLicense gathers stored
 * licence data from the registry and the assembly folder, with a drive scan, keeping the candidate
 * with the highest UniqueId. It falls back to built keys and saves them when nothing usable loads,
 * and on a non-refresh load it starts a revalidation timer once. IsWithinGrace counts
 * four-character key groups that differ from a computed key and compares the count against limits.
 */
namespace Licensing2 {
    using System;
    using System.Diagnostics;
    using System.IO;
    using System.Security.Cryptography;
    using System.Text;
    using System.Threading;
    using App.Resources2;

    /// <summary>
    /// 授权处理类
    /// </summary>
    internal partial class LicenseGuard : System.ComponentModel.LicenseProvider {
        /// <summary>
        /// 获取随机数
        /// </summary>
        /// <param name="range">范围，大于0</param>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal int NextBounded(int range) {
            // A negative range throws, with the value placed between two resource strings; a range
            // of 0 passes and always returns 0.
            if (range < 0) {
                throw new Exception(EmbeddedResourceDecryptor.GetString(280) + range.ToString() + EmbeddedResourceDecryptor.GetString(284));
            }

            // One xorshift step: t = a ^ (a << 11), the words shift down one place, and the new
            // last word is d ^ (d >> 19) ^ t ^ (t >> 8); every generator method below repeats this
            // same step.
            uint tmp = this.StateA ^ (this.StateA << 11);
            this.StateA = this.StateB;
            this.StateB = this.StateC;
            this.StateC = this.StateD;
            this.StateD = (this.StateD ^ (this.StateD >> 19)) ^ (tmp ^ (tmp >> 8));
            // Masking with int.MaxValue keeps 31 bits (0 to 2^31-1), and 4.656612873077393E-10 is
            // 2^-31, so the product lies in [0, 1); scaling by range and truncating gives 0 to
            // range-1, e.g. low bits 2^30 give 0.5, which with range 10 yields 5.
            return (int)((4.656612873077393E-10) * (int.MaxValue & this.StateD) * range);
        }

        /// <summary>
        /// 获取随机数（指定区间）
        /// </summary>
        /// <param name="minValue">范围起始</param>
        /// <param name="maxValue">范围结束</param>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal int NextIntInRange(int minValue, int maxValue) {
            // NextRangeCore normally yields minValue up to maxValue-1, so this clamp to maxValue
            // only catches a value that rounding pushed outside the bounds.
            var value = this.NextRangeCore(minValue, maxValue);
            if (value < minValue || value > maxValue) {
                return maxValue;
            }
            return value;
        }

        /// <summary>
        /// 获取随机数（指定区间）
        /// </summary>
        /// <param name="minValue">范围起始</param>
        /// <param name="maxValue">范围结束</param>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private int NextRangeCore(int minValue, int maxValue) {
            // Equal bounds are allowed: span is 0, so the result is minValue.
            if (minValue > maxValue) {
                throw new Exception(EmbeddedResourceDecryptor.GetString(288));
            }

            uint tmp = this.StateA ^ (this.StateA << 11);
            this.StateA = this.StateB;
            this.StateB = this.StateC;
            this.StateC = this.StateD;
            // The int subtraction overflows to a negative span when the bounds are more than
            // int.MaxValue apart, e.g. int.MinValue to int.MaxValue.
            var span = maxValue - minValue;
            if (span < 0) {
                // For that wide case, all 32 bits of the new word times 2.3283064365386963E-10
                // (2^-32) give [0, 1), and the long difference (up to 2^32-1) scales it across the
                // whole range without overflow.
                return minValue + (int)((2.3283064365386963E-10) * (this.StateD = (this.StateD ^ (this.StateD >> 19)) ^ (tmp ^ (tmp >> 8))) * ((long)maxValue - minValue));
            }
            // Narrow case: same 31-bit fraction as NextBounded, scaled by span and offset by
            // minValue, e.g. min 5, max 15, fraction 0.25 gives 5 + 2 = 7.
            return minValue + (int)((4.656612873077393E-10) * (int.MaxValue & (this.StateD = (this.StateD ^ (this.StateD >> 19)) ^ (tmp ^ (tmp >> 8)))) * span);
        }

        /// <summary>
        /// 获取随机数0~1
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal double NextDouble() {
            // Returns a double in [0, 1) built from the low 31 bits of the new word, so it has
            // 2^31 distinct values.
            uint tmp = this.StateA ^ (this.StateA << 11);
            this.StateA = this.StateB;
            this.StateB = this.StateC;
            this.StateC = this.StateD;
            return (4.656612873077393E-10) * (int.MaxValue & (this.StateD = (this.StateD ^ (this.StateD >> 19)) ^ (tmp ^ (tmp >> 8))));
        }

        /// <summary>
        /// 获取随机数
        /// </summary>
        /// <param name="buffer">byte数组</param>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal void FillRandomBytes(byte[] buffer) {
            // The state is copied to locals, advanced once per four bytes, and written back at the
            // end, so the sequence continues across calls exactly as if each word had been drawn
            // separately.
            uint s0 = this.StateA;
            uint s1 = this.StateB;
            uint s2 = this.StateC;
            uint s3 = this.StateD;

            int index = 0;
            // index < Length - 3 holds only while at least four bytes remain; for a 10-byte buffer
            // the loop fills 0-3 and 4-7, then stops at index 8 because 8 is not less than 7.
            int limit = buffer.Length - 3;
            uint tmp;
            while (index < limit) {
                tmp = s0 ^ (s0 << 11);
                s0 = s1;
                s1 = s2;
                s2 = s3;
                s3 = (s3 ^ (s3 >> 19)) ^ (tmp ^ (tmp >> 8));

                // Each word is stored low byte first.
                buffer[index++] = (byte)s3;
                buffer[index++] = (byte)(s3 >> 8);
                buffer[index++] = (byte)(s3 >> 16);
                buffer[index++] = (byte)(s3 >> 24);
            }

            // The tail of 1 to 3 bytes still costs a full step; its unused high bytes are dropped.
            // An empty buffer skips both the loop and the tail and leaves the state unchanged.
            if (index < buffer.Length) {
                tmp = s0 ^ (s0 << 11);
                s0 = s1;
                s1 = s2;
                s2 = s3;
                s3 = (s3 ^ (s3 >> 19)) ^ (tmp ^ (tmp >> 8));

                buffer[index++] = (byte)s3;
                if (index < buffer.Length) {
                    buffer[index++] = (byte)(s3 >> 8);
                    if (index < buffer.Length) {
                        buffer[index++] = (byte)(s3 >> 16);
                        if (index < buffer.Length) {
                            buffer[index] = (byte)(s3 >> 24);
                        }
                    }
                }
            }

            // Writing the locals back is what advances the shared generator; without it the next
            // call would repeat the same bytes.
            this.StateA = s0;
            this.StateB = s1;
            this.StateC = s2;
            this.StateD = s3;
        }

        /// <summary>
        /// 获取随机数，uint类型
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal uint NextUInt() {
            // Returns the full 32-bit word from one step.
            uint tmp = this.StateA ^ (this.StateA << 11);
            this.StateA = this.StateB;
            this.StateB = this.StateC;
            this.StateC = this.StateD;
            return this.StateD = (this.StateD ^ (this.StateD >> 19)) ^ (tmp ^ (tmp >> 8));
        }

        /// <summary>
        /// 获取随机数
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal int NextPositiveInt() {
            // Clears the sign bit, so the result is 0 to int.MaxValue.
            uint tmp = this.StateA ^ (this.StateA << 11);
            this.StateA = this.StateB;
            this.StateB = this.StateC;
            this.StateC = this.StateD;
            return int.MaxValue & (int)(this.StateD = (this.StateD ^ (this.StateD >> 19)) ^ (tmp ^ (tmp >> 8)));
        }

        /// <summary>
        /// 获取随机位
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal bool NextBit() {
            // formatVersion acts as the mask of the bit last handed out. When it reaches 1, a
            // fresh word is drawn into StateE and the mask restarts at bit 31 (uint.MaxValue / 2 +
            // 1). Later calls shift it right through bit 0, so one word yields 32 bits. The result
            // is true when the tested bit is clear.
            if (this.formatVersion == 1) {
                uint tmp = this.StateA ^ (this.StateA << 11);
                this.StateA = this.StateB;
                this.StateB = this.StateC;
                this.StateC = this.StateD;
                this.StateE = this.StateD = (this.StateD ^ (this.StateD >> 19)) ^ (tmp ^ (tmp >> 8));
                this.formatVersion = uint.MaxValue / 2 + 1;

                return (this.StateE & this.formatVersion) == 0;
            } else {
                return (this.StateE & (this.formatVersion >>= 1)) == 0;
            }
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void ReservedHook() {
        }

        /// <summary>
        /// 时钟检测
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void OnClockTick(object sender, System.Timers.ElapsedEventArgs args) {
            // File-time ticks are 100 ns, so 10000000 is one second; if this tick comes less than
            // one second after the previously recorded time, the process is terminated with exit
            // code 1, and otherwise the current time is recorded for the next tick.
            if (Math.Abs(DateTime.Now.ToFileTimeUtc() - LastValidation.ToFileTimeUtc()) < 10000000L) {
                TerminateProcess(GetCurrentProcess(), 1);
            }
            LastValidation = DateTime.Now;
        }

        /// <summary>
        /// 两个数组内容是否相同
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static bool BytesEqualAt(byte[] left, byte[] right, int leftOffset, int rightOffset, int count) {
            // An out-of-range span returns false instead of throwing; a count of 0 returns true.
            if (leftOffset + count > left.Length || rightOffset + count > right.Length) {
                return false;
            }
            for (int i = 0; i < count; i++) {
                if (left[leftOffset + i] != right[rightOffset + i]) {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// 授权信息
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void ReportFailure(LicenseData3 license) {
            // The message is shown only when AllowAutoUpdate is set, and its text is
            // license.FileName. With AllowSave, the main window is first disabled, and a
            // keep-alive timer starts when IsValid holds. Termination with exit code 1 comes only
            // after ShowMessage returns, and only when AllowSave is set.
            if (license.AllowAutoUpdate) {
                string message = license.FileName;
                if (license.AllowSave) {
                    if (IsValid) {
                        // The timer first fires after TimerDueMs, then every 30000 ms (30 s).
                        KeepAliveTimer.ActiveTimer = new Timer(new KeepAliveTimer().OnTick, null, TimerDueMs, 30000);
                    }
                    try {
                        // Errors from disabling the window are ignored so the message is still
                        // shown.
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                    } catch {
                    }

                }

                ShowMessage(message);
            }
            if (license.AllowSave) {
                try {
                    TerminateProcess(GetCurrentProcess(), 1);
                } catch {
                }
            }
        }

        /// <summary>
        /// 授权信息
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void ReportWarning(LicenseData3 license) {
            // Same sequence as ReportFailure, but gated by AllowBetaChannel and showing
            // license.MachineName as the text; callers use it for replies that mark the request
            // rejected.
            if (license.AllowBetaChannel) {
                string message = license.MachineName;
                if (license.AllowSave) {
                    if (IsValid) {
                        KeepAliveTimer.ActiveTimer = new Timer(new KeepAliveTimer().OnTick, null, TimerDueMs, 30000);
                    }
                    try {
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                    } catch {
                    }

                }

                ShowMessage(message);
            }
            if (license.AllowSave) {
                try {
                    TerminateProcess(GetCurrentProcess(), 1);
                } catch {
                }
            }
        }

        /// <summary>
        /// 授权信息
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static bool TryValidateWithServer(byte[] key, byte[] iv, byte[] payload, LicenseData3 server, LicenseData3 license, ref ActivationHost.ActivationResult result, bool silent) {
            // The request layout is [0] = 0, [1..8] nonce, [9] key byte count, [10..13] payload
            // length, [14..] key as UTF-16, then payload. For example, a 29-character key (58
            // bytes) with a 100-byte payload gives 14 + 58 + 100 = 172 bytes. A key longer than
            // 255 bytes makes Convert.ToByte throw, which the catch turns into Failed.
            try {
                byte[] nonce = new byte[8];
                using (RandomNumberGenerator rng = RandomNumberGenerator.Create()) {
                    rng.GetBytes(nonce);
                }
                // The nonce doubles as the session id handed to the new PollingSession.
                ulong sessionId = BitConverter.ToUInt64(nonce, 0);
                byte[] keyBytes = Encoding.Unicode.GetBytes(BuildKeyVariantB(true, true, true, true, true, true, true));
                byte[] lengthBytes = BitConverter.GetBytes(payload.Length);
                byte[] request = new byte[14 + keyBytes.Length + payload.Length];
                request[0] = 0;
                Array.Copy(nonce, 0, request, 1, 8);
                request[9] = Convert.ToByte(keyBytes.Length);
                Array.Copy(lengthBytes, 0, request, 10, 4);
                Array.Copy(keyBytes, 0, request, 14, keyBytes.Length);
                Array.Copy(payload, 0, request, 14 + keyBytes.Length, payload.Length);
                SecureTransport transport = new SecureTransport(server.OwnerName);
                byte[] response = transport.SendReceive(request);
                // A non-empty reply starting with 1 is a refusal and maps to Rejected; it is
                // tested before the empty check, and the null test short-circuits ahead of the
                // indexing.
                if (response != null && response.Length > 0 && response[0] == 1) {
                    result = ActivationHost.ActivationResult.Rejected;
                    if (silent == false) {
                        ReportWarning(license);
                    }
                    return false;
                }
                // A null or empty reply, e.g. no answer from the transport, maps to Failed.
                if (response == null || response.Length == 0) {
                    result = ActivationHost.ActivationResult.Failed;
                    if (silent == false) {
                        ReportFailure(license);
                    }
                    return false;
                }
                byte[] plain = new byte[0];
                // The whole reply is decrypted in CBC mode with the caller's key and IV; a wrong
                // key or bad padding throws at FlushFinalBlock and ends in the catch as Failed.
                SymmetricAlgorithm cipher = EmbeddedResourceDecryptor.CreateCipher();
                cipher.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = cipher.CreateDecryptor(key, iv);
                MemoryStream output = new MemoryStream();
                CryptoStream crypto = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
                crypto.Write(response, 0, response.Length);
                crypto.FlushFinalBlock();
                plain = output.ToArray();
                output.Close();
                crypto.Close();
                // Only after VerifyBlob accepts the plaintext is it parsed as a 4-byte signature
                // length, the signature, and the remaining body; e.g. 165 bytes with a 128-byte
                // signature leave a 33-byte body.
                if (license.VerifyBlob(plain)) {
                    MemoryStream stream = new MemoryStream(plain);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0;
                    int signatureLength = reader.ReadInt32();
                    byte[] signature = reader.ReadBytes(signatureLength);
                    int bodyLength = (int)(stream.Length - 4 - signature.Length);
                    byte[] body = reader.ReadBytes(bodyLength);
                    reader.Close();
                    // The body holds [0] status (0 = accepted), [1..8] the echoed nonce, [9..24] a
                    // GUID, [25..28] a session value and [29..32] the poll interval in seconds.
                    // Any other status is Rejected, and a body shorter than 33 bytes throws into
                    // the catch.
                    if (body.Length > 0 && body[0] == 0) {
                        // The echoed nonce must match the one just sent, which ties the reply to
                        // this request; a mismatch is Failed.
                        if (BytesEqualAt(nonce, body, 0, 1, 8)) {
                            byte[] guidBytes = new byte[16];
                            Array.Copy(body, 9, guidBytes, 0, 16);
                            Guid sessionGuid = new Guid(guidBytes);
                            int sessionValue = BitConverter.ToInt32(body, 25);
                            int interval = BitConverter.ToInt32(body, 29);
                            // The old session is stopped before being replaced so only one
                            // PollingSession is current.
                            if (PollingSession.Current != null) {
                                PollingSession.Current.Stop();
                            }
                            PollingSession.Current = new PollingSession(sessionId, keyBytes, sessionGuid, sessionValue, server.OwnerName, interval, license);
                            // The interval is in seconds and is used as both due time and period
                            // in milliseconds, e.g. 60 gives 60000 ms; an interval of 0 fires once
                            // immediately with no repeat.
                            PollingSession.Current.PollTimer = new Timer(PollingSession.Current.OnPoll, null, interval * 1000, interval * 1000);
                            return true;
                        } else {
                            result = ActivationHost.ActivationResult.Failed;
                            if (silent == false) {
                                ReportFailure(license);
                            }
                            return false;
                        }
                    } else {
                        result = ActivationHost.ActivationResult.Rejected;
                        if (silent == false) {
                            ReportWarning(license);
                        }
                        return false;
                    }
                } else {
                    result = ActivationHost.ActivationResult.Failed;
                    if (silent == false) {
                        ReportFailure(license);
                    }
                    return false;
                }
            } catch (System.Exception) {
                // Any exception in the exchange, parsing or decryption ends here as Failed, with a
                // report unless silent.
                result = ActivationHost.ActivationResult.Failed;
                if (silent == false) {
                    ReportFailure(license);
                }
                return false;
            }
        }

        /// <summary>
        /// 进程退出时处理
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void OnProcessExit(object sender, System.EventArgs args) {
            // Sends a final poll marked true for the current service session at process exit;
            // exceptions are swallowed because nothing can handle them at that point.
            try {
                if (ServiceSession.Current != null) {
                    ServiceSession.Current.OnPoll(true);
                }
            } catch {
            }
        }

        /// <summary>
        /// 授权信息
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static bool TryValidateWithService(byte[] key, byte[] iv, LicenseData3 server, LicenseData3 license, ref ActivationHost.ActivationResult result, bool silent) {
            try {
                // HasLicenseData is the once-flag that keeps OnProcessExit from being subscribed
                // more than once across repeated validations.
                if (!HasLicenseData) {
                    HasLicenseData = true;
                    AppDomain.CurrentDomain.ProcessExit += OnProcessExit;
                }
                byte[] nonce = new byte[8];
                using (RandomNumberGenerator rng = RandomNumberGenerator.Create()) {
                    rng.GetBytes(nonce);
                }
                ulong sessionId = BitConverter.ToUInt64(nonce, 0);
                byte[] keyBytes = Encoding.Unicode.GetBytes(BuildKeyVariantB(true, true, true, true, true, true, true));
                byte[] machineBytes = Encoding.Unicode.GetBytes(Environment.MachineName);
                // The request layout is [0] = 0, [1..8] nonce, [9] key byte count, key bytes from
                // 10, then one byte for the machine name's byte count followed by the name in
                // UTF-16. For example, a 58-byte key and "PC01" (8 bytes) give 11 + 58 + 8 = 77
                // bytes.
                byte[] request = new byte[11 + keyBytes.Length + machineBytes.Length];
                request[0] = 0;
                Array.Copy(nonce, 0, request, 1, 8);
                request[9] = Convert.ToByte(keyBytes.Length);
                Array.Copy(keyBytes, 0, request, 10, keyBytes.Length);
                request[10 + keyBytes.Length] = Convert.ToByte(machineBytes.Length);
                Array.Copy(machineBytes, 0, request, 11 + keyBytes.Length, machineBytes.Length);
                // The service address is taken from server.OwnerEmail and reached over a default
                // NetTcpBinding channel.
                System.ServiceModel.EndpointAddress address = new System.ServiceModel.EndpointAddress(new Uri(server.OwnerEmail), new System.ServiceModel.Channels.AddressHeader[0]);
                System.ServiceModel.ChannelFactory<IByteTransform> factory = new System.ServiceModel.ChannelFactory<IByteTransform>(new System.ServiceModel.NetTcpBinding(), address);
                IByteTransform channel = factory.CreateChannel();
                byte[] response = channel.ProcessBytes(request);
                if (response != null && response.Length > 0 && response[0] == 1) {
                    result = ActivationHost.ActivationResult.Rejected;
                    if (silent == false) {
                        ReportWarning(license);
                    }
                    return false;
                }
                if (response == null || response.Length == 0) {
                    result = ActivationHost.ActivationResult.Failed;
                    if (silent == false) {
                        ReportFailure(license);
                    }
                    return false;
                }
                // Unlike the server path, this reply is not decrypted; it goes straight to
                // LicenseData3.ValidateLicense and then to the same signature and body layout.
                byte[] plain = response;
                if (LicenseData3.ValidateLicense(plain)) {
                    MemoryStream stream = new MemoryStream(plain);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0;
                    int signatureLength = reader.ReadInt32();
                    byte[] signature = reader.ReadBytes(signatureLength);
                    int bodyLength = (int)(stream.Length - 4 - signature.Length);
                    byte[] body = reader.ReadBytes(bodyLength);
                    reader.Close();
                    if (body.Length > 0 && body[0] == 0) {
                        if (BytesEqualAt(nonce, body, 0, 1, 8)) {
                            byte[] guidBytes = new byte[16];
                            Array.Copy(body, 9, guidBytes, 0, 16);
                            Guid sessionGuid = new Guid(guidBytes);
                            int sessionValue = BitConverter.ToInt32(body, 25);
                            int interval = BitConverter.ToInt32(body, 29);
                            // The previous service session is stopped first so its timer stops
                            // before the new one becomes current.
                            if (ServiceSession.Current != null) {
                                ServiceSession.Current.Stop();
                            }
                            // The channel and factory are handed to the session rather than
                            // closed, so they stay open for its later polls and the exit poll.
                            ServiceSession.Current = new ServiceSession(sessionId, keyBytes, sessionGuid, sessionValue, server.OwnerEmail, interval, license, channel, factory);
                            ServiceSession.Current.PollTimer = new Timer(ServiceSession.Current.OnPoll, null, interval * 1000, interval * 1000);
                            return true;
                        } else {
                            result = ActivationHost.ActivationResult.Failed;
                            if (silent == false) {
                                ReportFailure(license);
                            }
                            return false;
                        }
                    } else {
                        result = ActivationHost.ActivationResult.Rejected;
                        if (silent == false) {
                            ReportWarning(license);
                        }
                        return false;
                    }
                } else {
                    result = ActivationHost.ActivationResult.Failed;
                    if (silent == false) {
                        ReportFailure(license);
                    }
                    return false;
                }
            } catch (System.Exception) {
                result = ActivationHost.ActivationResult.Failed;
                if (silent == false) {
                    ReportFailure(license);
                }
                return false;
            }
        }

        /// <summary>
        /// 后台重新加载授权
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void OnRevalidateWork(object sender, System.ComponentModel.DoWorkEventArgs args) {
            // Background work handler: reruns the load with refresh set, which rereads the stores
            // but skips unpacking stored data and the one-time timer setup.
            LoadLicense(true);
        }

        /// <summary>
        /// 加载授权信息
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void LoadLicense(bool refresh) {
            // Without refresh this runs once per process, because IsActivated is set before any
            // work, so even a failed first load is not retried.
            if (!IsActivated || refresh) {
                IsActivated = true;
                string licenseName = "";
                bool loaded = false;
                LicenseData2 data = null;
                try {
                    // The same built name serves as the registry subkey and the file name for
                    // every store.
                    licenseName = BuildLicenseKey(false);
                    // The stores are read in order: registry, the assembly folder with a drive
                    // scan, then the licence file. The registry and folder readers replace data
                    // only with a candidate whose UniqueId is strictly higher.
                    ReadRegistryLicense(ref data, null, licenseName);
                    ReadDiskLicense(ref data, Type.GetTypeFromHandle(f.HandleResolver.ResolveTypeHandle(33554468)), licenseName);
                    LoadLicenseFile(ref data, null, licenseName);
                    // ProductName must split on '\' into at least three non-empty parts, e.g.
                    // "K\H\C" gives key K, holder H, company C. Fewer parts or a bad Base64
                    // Edition throw, which the catch swallows, leaving loaded false.
                    if (!refresh && data != null && data.ProductName != null && data.ProductName.Length > 0) {
                        string[] parts = data.ProductName.Split(new char[] { '\\' }, StringSplitOptions.RemoveEmptyEntries);
                        LicenseKey = parts[0].Trim();
                        LicenseHolder = parts[1].Trim();
                        LicenseCompany = parts[2].Trim();
                        LicenseEdition = System.Text.Encoding.Unicode.GetString(System.Convert.FromBase64String(data.Edition));
                        loaded = true;
                    }
                } catch {
                }
                // A specific return value from GetValidationCode discards whatever was loaded and
                // forces the fallback path.
                if (GetValidationCode() == 1718264361) {
                    loaded = false;
                }
                // Fallback: the three values are built from the key builders, and the edition
                // comes from the first non-empty of TrialMessage, SuspendMessage and
                // LicenseSource. If all three are empty, LicenseEdition keeps its earlier value.
                if (!loaded) {
                    LicenseKey = BuildPrimaryKey(true, true, true, true, true, true, false);
                    LicenseHolder = BuildKeyVariantA(true, true, true, true, true, true, false);
                    LicenseCompany = BuildKeyVariantB(true, true, true, true, true, true, false);
                    if (TrialMessage != null && TrialMessage.Length > 0) {
                        LicenseEdition = TrialMessage;
                    } else if (SuspendMessage != null && SuspendMessage.Length > 0) {
                        LicenseEdition = SuspendMessage;
                    } else if (LicenseSource != null && LicenseSource.Length > 0) {
                        LicenseEdition = LicenseSource;
                    }
                    if (data == null) {
                        data = new LicenseData2();
                    }
                    // The values are rejoined with resource string 292 and saved, so the next load
                    // finds a record under the same name.
                    data.ProductName = LicenseKey + EmbeddedResourceDecryptor.GetString(292) + LicenseHolder + EmbeddedResourceDecryptor.GetString(292) + LicenseCompany;
                    data.Edition = Convert.ToBase64String(Encoding.Unicode.GetBytes(LicenseEdition));
                    SaveLicense(ref data, Type.GetTypeFromHandle(f.HandleResolver.ResolveTypeHandle(33554468)), false, licenseName);
                }
                // The Monitor.Enter overload with lockTaken, paired with the finally block,
                // releases StateLock only if it was actually acquired.
                bool lockTaken = false;
                object lockObject = null;
                try {
                    Monitor.Enter(lockObject = StateLock, ref lockTaken);
                    if (!refresh) {
                        // IsBlocked makes this setup happen once: a revalidation timer ticking
                        // every 500 ms, plus DetachExitHandler on the exit notifier. It runs only
                        // after stored data loaded on a non-refresh call.
                        if (loaded && !IsBlocked) {
                            IsBlocked = true;
                            RevalidationTimer.ActiveTimer = new Timer(RevalidationTimer.OnTick, null, 500, 500);
                            ActivationHost.ExitNotifier.Exiting += new ActivationHost.ExitNotifier.ExitHandler(DetachExitHandler);
                        }
                    }
                } finally {
                    if (lockTaken) {
                        Monitor.Exit(lockObject);
                    }
                }

            }
        }

        /// <summary>
        /// 注销退出事件
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void DetachExitHandler() {
            // IsCancelled makes the handler remove itself once; removing a new delegate instance
            // works because delegates compare equal by target and method.
            if (!IsCancelled) {
                IsCancelled = true;
                try {
                    ActivationHost.ExitNotifier.Exiting -= new ActivationHost.ExitNotifier.ExitHandler(DetachExitHandler);
                } catch {
                }
            }
        }

        /// <summary>
        /// 授权信息验证
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static bool IsWithinGrace(int allowance, LicenseData3 license) {
            // The computed key must be 29 characters, six 4-character groups starting at 0, 5, 10,
            // 15, 20 and 25. Each set flag compares one group of ProductKey and counts a mismatch.
            // ProductKey needs at least 29 characters for the enabled groups, or Substring throws
            // to the caller.
            string key = BuildKeyVariantB(license.AllowSharing, license.AllowUpdates, license.AllowBackup, license.AllowEditing, license.AllowImport, license.AllowReporting, true);
            if (key.Length == 29) {
                int mismatches = 0;
                if (license.AllowImport && license.ProductKey.Substring(0, 4) != key.Substring(0, 4)) {
                    mismatches++;
                }
                if (license.AllowSharing && license.ProductKey.Substring(5, 4) != key.Substring(5, 4)) {
                    mismatches++;
                }
                if (license.AllowUpdates && license.ProductKey.Substring(10, 4) != key.Substring(10, 4)) {
                    mismatches++;
                }
                if (license.AllowBackup && license.ProductKey.Substring(15, 4) != key.Substring(15, 4)) {
                    mismatches++;
                }
                if (license.AllowEditing && license.ProductKey.Substring(20, 4) != key.Substring(20, 4)) {
                    mismatches++;
                }
                if (license.AllowReporting && license.ProductKey.Substring(25, 4) != key.Substring(25, 4)) {
                    mismatches++;
                }
                // When the mismatches exceed MaxSessions, the count is redone against the next
                // builder. For example, MaxSessions 1 with 2 mismatches moves on to
                // BuildKeyVariantA, while 1 mismatch stops here.
                if (license.MaxSessions - mismatches < 0) {
                    //重新获取标识
                    key = BuildKeyVariantA(license.AllowSharing, license.AllowUpdates, license.AllowBackup, license.AllowEditing, license.AllowImport, license.AllowReporting, true);
                    // If this key is not 29 characters, the earlier count is kept and passed to
                    // the next test.
                    if (key.Length == 29) {
                        mismatches = 0;
                        if (license.AllowImport && license.ProductKey.Substring(0, 4) != key.Substring(0, 4)) {
                            mismatches++;
                        }
                        if (license.AllowSharing && license.ProductKey.Substring(5, 4) != key.Substring(5, 4)) {
                            mismatches++;
                        }
                        if (license.AllowUpdates && license.ProductKey.Substring(10, 4) != key.Substring(10, 4)) {
                            mismatches++;
                        }
                        if (license.AllowBackup && license.ProductKey.Substring(15, 4) != key.Substring(15, 4)) {
                            mismatches++;
                        }
                        if (license.AllowEditing && license.ProductKey.Substring(20, 4) != key.Substring(20, 4)) {
                            mismatches++;
                        }
                        if (license.AllowReporting && license.ProductKey.Substring(25, 4) != key.Substring(25, 4)) {
                            mismatches++;
                        }
                    }
                    // Still too many mismatches, so BuildPrimaryKey gets the same six-group
                    // comparison.
                    if (license.MaxSessions - mismatches < 0) {
                        //重新获取标识
                        key = BuildPrimaryKey(license.AllowSharing, license.AllowUpdates, license.AllowBackup, license.AllowEditing, license.AllowImport, license.AllowReporting, true);
                        if (key.Length == 29) {
                            mismatches = 0;
                            if (license.AllowImport && license.ProductKey.Substring(0, 4) != key.Substring(0, 4)) {
                                mismatches++;
                            }
                            if (license.AllowSharing && license.ProductKey.Substring(5, 4) != key.Substring(5, 4)) {
                                mismatches++;
                            }
                            if (license.AllowUpdates && license.ProductKey.Substring(10, 4) != key.Substring(10, 4)) {
                                mismatches++;
                            }
                            if (license.AllowBackup && license.ProductKey.Substring(15, 4) != key.Substring(15, 4)) {
                                mismatches++;
                            }
                            if (license.AllowEditing && license.ProductKey.Substring(20, 4) != key.Substring(20, 4)) {
                                mismatches++;
                            }
                            if (license.AllowReporting && license.ProductKey.Substring(25, 4) != key.Substring(25, 4)) {
                                mismatches++;
                            }
                        }
                        // Last resort: an exact match with GetKeyLabel clears the count, unless
                        // that label equals resource string 296.
                        if (license.MaxSessions - mismatches < 0) {
                            key = GetKeyLabel();
                            if (license.ProductKey == key && key != EmbeddedResourceDecryptor.GetString(296)) {
                                mismatches = 0;
                            }
                        }
                    }
                }
                // The final count must not exceed allowance; e.g. allowance 2 accepts up to 2
                // mismatching groups.
                if (allowance - mismatches < 0) {
                    return false;
                }
            } else {
                // A first computed key of the wrong length fails at once, without any fallback.
                return false;
            }
            return true;
        }

        /// <summary>
        /// 从注册表加载授权信息
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void LoadLicenseFromRegistry(ref LicenseData2 data, string rootPath, bool includeCurrent) {
            // CurrentKey is read first when requested, then LastLicense. Since only a strictly
            // higher UniqueId replaces data, the earlier record wins a tie.
            if (includeCurrent) {
                ReadRegistryLicense(ref data, rootPath, CurrentKey);
            }
            ReadRegistryLicense(ref data, rootPath, LastLicense);
        }

        /// <summary>
        /// 读取注册表中的授权信息
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void ReadRegistryLicense(ref LicenseData2 data, string rootPath, string licenseName) {
            // The key is opened read-only under HKEY_CURRENT_USER at root + licenseName + resource
            // 292. With no rootPath, SettingKey03 is tried only when SettingKey01 has no such key.
            // Any error leaves data unchanged.
            try {
                string primaryRoot = ConfigKeys.SettingKey01;
                string secondaryRoot = ConfigKeys.SettingKey03;
                string subPath = licenseName + EmbeddedResourceDecryptor.GetString(292);
                Microsoft.Win32.RegistryKey hive = null;
                hive = Microsoft.Win32.Registry.CurrentUser;
                Microsoft.Win32.RegistryKey licenseKey = null;
                if (rootPath == null) {
                    licenseKey = hive.OpenSubKey(primaryRoot + subPath, false);
                    if (licenseKey == null) {
                        licenseKey = hive.OpenSubKey(secondaryRoot + subPath, false);
                    }
                } else {
                    licenseKey = hive.OpenSubKey(rootPath + subPath, false);
                }
                if (licenseKey != null) {
                    var candidate = new LicenseData2();
                    // The value named by resource 300 is decrypted with the class's KeyMaterial
                    // and IvBytes.
                    candidate.LoadFromCipher((string)licenseKey.GetValue(EmbeddedResourceDecryptor.GetString(300)), KeyMaterial, IvBytes);
                    // When data was null, the candidate is adopted and the next test compares it
                    // with itself, which is false.
                    if (data == null) {
                        data = candidate;
                    }
                    if (candidate.UniqueId > data.UniqueId) {
                        data = candidate;
                    }
                }
            } catch {
            }
        }

        /// <summary>
        /// 读取磁盘上的授权信息
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void ReadDiskLicense(ref LicenseData2 data, Type ownerType, string licenseName) {
            // LastLicense is the file name when no licence name is given.
            string fileName = LastLicense;
            if (licenseName != null && licenseName.Length > 0) {
                fileName = licenseName;
            }
            try {
                // The directory of ownerType's assembly is searched only when its path is
                // non-empty and the file exists. A failure here is swallowed so the scan below
                // still runs.
                if (EmbeddedResourceDecryptor.GetAssemblyPath(ownerType.Assembly).ToString().Length > 0 && File.Exists(EmbeddedResourceDecryptor.GetAssemblyPath(ownerType.Assembly).ToString())) {
                    LicenseData2 candidate = new LicenseData2();
                    string content = TryReadFile(Path.GetDirectoryName(EmbeddedResourceDecryptor.GetAssemblyPath(ownerType.Assembly).ToString()), fileName);
                    if (content != null && content.Length > 0) {
                        candidate.LoadFromCipher(content, KeyMaterial, IvBytes);
                        if (data == null) {
                            data = candidate;
                        }
                        if (candidate.UniqueId > data.UniqueId) {
                            data = candidate;
                        }
                    }
                }
            } catch {
            }
            try {
                // The marker comes from the first UTF-8 byte of the file name. A byte above 26
                // keeps its low 4 bits, and 64 is then added, giving 64 to 79 ('L', 76, gives 12 +
                // 64 = 76). A byte up to 26 gives 64 to 90. An empty name throws here and skips
                // the scan.
                int marker = Encoding.UTF8.GetBytes(fileName)[0];
                marker = marker & 0xff;
                if (marker > 26) {
                    marker = marker & 15;
                }
                marker = marker + 64;
                // The Personal folder is scanned first, then each ready drive whose format and
                // type match resource strings 304 and 308. Errors on one drive are swallowed so
                // the rest are still scanned.
                ScanDirectoryForLicense(Environment.GetFolderPath(Environment.SpecialFolder.Personal), fileName, marker, ref data);
                DriveInfo[] drives = DriveInfo.GetDrives();
                foreach (DriveInfo drive in drives) {
                    try {
                        if (drive.IsReady && drive.DriveFormat == EmbeddedResourceDecryptor.GetString(304) && drive.DriveType.ToString().ToUpper() == EmbeddedResourceDecryptor.GetString(308)) {
                            ScanDirectoryForLicense(drive.Name, fileName, marker, ref data);
                        }
                    } catch {
                    }
                }
            } catch {
            }
        }
    }
}
