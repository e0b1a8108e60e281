/*
 * Keeps a running application's license checked through timer callbacks. Two verifiers send a
 * license server a challenge: a kind byte, the 8-byte session ID, a fresh 8-byte random nonce, the
 * 16 product GUID bytes, then a payload. Each verifier moves LastVerified forward only when the
 * reply carries that nonce back. When more than MaxIntervalSeconds pass without such a reply, the
 * verifier records VerificationTimedOut through the host context, stops its timer, releases host
 * contexts and passes the license status on. LicenseEnforcer counts a failure and, depending on
 * license flags, records an action, shows a message, disables the main window or ends the process,
 * with ClockWatchdog ending it later on its own timer.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Threading;
using Resources;
using SyncHelpers;

namespace Licensing
{
    internal partial class AppLicenseProvider : System.ComponentModel.LicenseProvider
    {
        private partial class LicenseHeartbeat
        {
            /// <summary>
            /// Timer callback for the local heartbeat; the state argument is not read. Each tick
            /// first checks the verification deadline, then tries one challenge round trip, and
            /// only a successful round trip pushes the deadline back.
            /// </summary>
            internal void RefreshVerification(object state)
            {
                // Elapsed time since the last good reply is compared in whole seconds. For
                // example, with MaxIntervalSeconds of 300, a tick 301 seconds after LastVerified
                // takes the expiry path.
                if ((DateTime.Now - LastVerified).TotalSeconds > MaxIntervalSeconds)
                {
                    // The timeout is recorded on disk or in an assembly, depending on where the
                    // host context says its key came from; any other key source records nothing.
                    if (HostEnvironment.HostContext.GetCurrent().GetKeySource() == HostEnvironment.KeySourceKind.LocalDisk)
                    {
                        HostEnvironment.HostContext.GetCurrent().RecordOnDisk(HostEnvironment.ProtectionAction.VerificationTimedOut);
                    }
                    if (HostEnvironment.HostContext.GetCurrent().GetKeySource() == HostEnvironment.KeySourceKind.ExternalAssembly)
                    {
                        HostEnvironment.HostContext.GetCurrent().RecordInAssembly(HostEnvironment.ProtectionAction.VerificationTimedOut);
                    }
                    // The timer is stopped and host contexts released before the status is handed
                    // on, so this branch runs its shutdown steps once and then returns without
                    // contacting the server.
                    StopTimer();
                    HostEnvironment.HostContext.ReleaseAll();
                    HandleLicenseState(Status);
                    return;
                }
                try
                {
                    // The 8-byte nonce is fresh on every tick, so a reply is only useful for the
                    // request it answers.
                    byte[] sessionBytes = BitConverter.GetBytes(SessionId);
                    byte[] nonce = new byte[8];
                    using (RandomNumberGenerator random = RandomNumberGenerator.Create())
                    {
                        random.GetBytes(nonce);
                    }
                    // Request layout: byte 0 is the kind (always 1 here), bytes 1-8 the session
                    // ID, 9-16 the nonce, 17-32 the product GUID, and the payload from byte 33. A
                    // 10-byte payload gives a 43-byte request.
                    byte[] request = new byte[33 + Payload.Length];
                    request[0] = 1;
                    Array.Copy(sessionBytes, 0, request, 1, 8);
                    Array.Copy(nonce, 0, request, 9, 8);
                    Array.Copy(ProductId.ToByteArray(), 0, request, 17, 16);
                    Array.Copy(Payload, 0, request, 33, Payload.Length);
                    LicenseActivator activator = new LicenseActivator(ServerAddress);
                    byte[] response = activator.ActivateLicense(request);
                    // Replies shorter than 8 bytes cannot hold the nonce and are ignored without
                    // changing LastVerified.
                    if (response != null && response.Length >= 8)
                    {
                        byte[] decrypted = new byte[0];
                        // The reply is decrypted in CBC mode with the provider's key and IV. A
                        // padding or key error throws and is swallowed by the empty catch, leaving
                        // the deadline unchanged.
                        SymmetricAlgorithm algorithm = CryptoFactory.CreateSymmetricAlgorithm();
                        algorithm.Mode = CipherMode.CBC;
                        ICryptoTransform decryptor = algorithm.CreateDecryptor(AppLicenseProvider.RegistryKey, AppLicenseProvider.RegistryIv);
                        MemoryStream output = new MemoryStream();
                        CryptoStream cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
                        cryptoStream.Write(response, 0, response.Length);
                        cryptoStream.FlushFinalBlock();
                        decrypted = output.ToArray();
                        output.Close();
                        cryptoStream.Close();
                        // The decrypted reply must be exactly 8 bytes, and MatchBytesAt compares
                        // it with the nonce over 8 bytes from offset 0 in both.
                        if (decrypted != null && decrypted.Length == 8 && AppLicenseProvider.MatchBytesAt(decrypted, nonce, 0, 0, 8))
                        {
                            LastVerified = DateTime.Now;
                        }
                    }
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Server-backed verifier that talks to the license service over a WCF channel made from a
        /// ChannelFactory. It reopens the channel after failures and skips ticks while a channel is
        /// being created.
        /// </summary>
        private class OnlineLicenseSession
        {
            internal static OnlineLicenseSession Instance;
            internal Timer RefreshTimer;
            private ulong ClientSessionId;
            private byte[] RequestPayload;
            private int MaxIntervalSeconds;
            private string ServerAddress;
            private DateTime LastVerified;
            private Guid ProductId;
            private int RetryCount;
            private IBinaryTransformService Channel;
            private LicenseData Status;
            private ChannelFactory<IBinaryTransformService> ChannelFactory;
            private bool IsConnecting;

            private static void NotifyExpired(LicenseData data)
            {
                LicenseHeartbeat.HandleLicenseState(data);
            }

            /// <summary>
            /// LastVerified starts at construction time, so the first timeout can come no sooner
            /// than MaxIntervalSeconds after the session is created.
            /// </summary>
            public OnlineLicenseSession(ulong clientSessionId, byte[] requestPayload, Guid productId, int maxIntervalSeconds, string serverAddress, int retryCount, LicenseData status, IBinaryTransformService channel, ChannelFactory<IBinaryTransformService> channelFactory)
            {
                ClientSessionId = clientSessionId;
                RequestPayload = requestPayload;
                ProductId = productId;
                MaxIntervalSeconds = maxIntervalSeconds;
                ServerAddress = serverAddress;
                RetryCount = retryCount;
                Status = status;
                Channel = channel;
                LastVerified = DateTime.Now;
                ChannelFactory = channelFactory;
            }

            /// <summary>
            /// Disposes the refresh timer if one was assigned and clears the static Instance, so
            /// later code sees no active session.
            /// </summary>
            public void Dispose()
            {
                if (RefreshTimer != null)
                {
                    RefreshTimer.Dispose();
                }
                Instance = null;
            }

            /// <summary>
            /// Closes gracefully unless the channel is already faulted, in which case it aborts.
            /// Any exception during Close falls back to Abort. Channel is always set to null in the
            /// finally block, so the next refresh builds a new channel.
            /// </summary>
            internal void CloseChannel()
            {
                IChannel channel = null;
                try
                {
                    try
                    {
                        if (Channel != null)
                        {
                            channel = (IChannel)Channel;
                            if (channel.State != CommunicationState.Faulted)
                            {
                                channel.Close();
                            }
                            else
                            {
                                channel.Abort();
                            }
                        }
                    }
                    catch (CommunicationException)
                    {
                        if (channel != null)
                        {
                            channel.Abort();
                        }
                    }
                    catch (TimeoutException)
                    {
                        if (channel != null)
                        {
                            channel.Abort();
                        }
                    }
                    catch (Exception)
                    {
                        if (channel != null)
                        {
                            channel.Abort();
                        }
                    }
                }
                finally
                {
                    Channel = null;
                }
            }

            /// <summary>
            /// IsConnecting stays true while the channel is created, and refresh ticks that arrive
            /// meanwhile return early. Creation errors are swallowed, leaving Channel as it was,
            /// which is null when called from the refresh path.
            /// </summary>
            internal void OpenChannel()
            {
                IsConnecting = true;
                try
                {
                    Channel = ChannelFactory.CreateChannel();
                }
                catch
                {
                }
                IsConnecting = false;
            }

            /// <summary>
            /// A state of boolean true sends kind byte 2 instead of 1; any other state, including
            /// null, sends 1. The deadline check comes before the connection checks, so a session
            /// that cannot connect still expires.
            /// </summary>
            internal void RefreshRemoteVerification(object state)
            {
                if ((DateTime.Now - LastVerified).TotalSeconds > MaxIntervalSeconds)
                {
                    if (HostEnvironment.HostContext.GetCurrent().GetKeySource() == HostEnvironment.KeySourceKind.LocalDisk)
                    {
                        HostEnvironment.HostContext.GetCurrent().RecordOnDisk(HostEnvironment.ProtectionAction.VerificationTimedOut);
                    }
                    if (HostEnvironment.HostContext.GetCurrent().GetKeySource() == HostEnvironment.KeySourceKind.ExternalAssembly)
                    {
                        HostEnvironment.HostContext.GetCurrent().RecordInAssembly(HostEnvironment.ProtectionAction.VerificationTimedOut);
                    }
                    // Dispose stops the timer and clears Instance before host contexts are
                    // released and NotifyExpired passes Status to the heartbeat's state handler.
                    Dispose();
                    HostEnvironment.HostContext.ReleaseAll();
                    NotifyExpired(Status);
                    return;
                }
                // A tick that overlaps channel creation is skipped rather than starting a second
                // creation.
                if (IsConnecting)
                {
                    return;
                }
                if (Channel == null)
                {
                    OpenChannel();
                }
                // If the channel could not be created, the tick ends quietly and the next tick
                // tries again, as long as the deadline has not passed.
                if (Channel == null)
                {
                    return;
                }
                try
                {
                    byte[] sessionBytes = BitConverter.GetBytes(ClientSessionId);
                    byte[] nonce = new byte[8];
                    using (RandomNumberGenerator random = RandomNumberGenerator.Create())
                    {
                        random.GetBytes(nonce);
                    }
                    byte[] request = new byte[33 + RequestPayload.Length];
                    if (state is bool && (bool)state)
                    {
                        request[0] = 2;
                    }
                    else
                    {
                        request[0] = 1;
                    }
                    Array.Copy(sessionBytes, 0, request, 1, 8);
                    Array.Copy(nonce, 0, request, 9, 8);
                    Array.Copy(ProductId.ToByteArray(), 0, request, 17, 16);
                    Array.Copy(RequestPayload, 0, request, 33, RequestPayload.Length);
                    byte[] response = Channel.TransformBytes(request);
                    if (response != null && response.Length >= 8)
                    {
                        byte[] signed = response;
                        // Only replies that pass LicenseData.VerifySignature are parsed; others
                        // leave LastVerified unchanged.
                        if (LicenseData.VerifySignature(signed))
                        {
                            MemoryStream stream = new MemoryStream(signed);
                            BinaryReader reader = new BinaryReader(stream);
                            stream.Position = 0L;
                            // The reply is an Int32 length, that many body bytes, then everything
                            // else as the echo. For example, a 100-byte reply with length 50 gives
                            // a 46-byte echo (100 - 4 - 50).
                            byte[] body = reader.ReadBytes(reader.ReadInt32());
                            byte[] echo = reader.ReadBytes((int)(stream.Length - 4L - body.Length));
                            reader.Close();
                            // The echo's first 8 bytes are checked against the nonce, and the
                            // product GUID bytes are checked with an echo offset of 8 over 16
                            // bytes. Both checks must succeed.
                            if (AppLicenseProvider.MatchBytesAt(nonce, echo, 0, 0, 8) && AppLicenseProvider.MatchBytesAt(ProductId.ToByteArray(), echo, 0, 8, 16))
                            {
                                LastVerified = DateTime.Now;
                            }
                        }
                    }
                }
                catch
                {
                    try
                    {
                        CloseChannel();
                        OpenChannel();
                    }
                    catch
                    {
                    }
                }
            }
        }

        /// <summary>
        /// Shared counters read by LicenseEnforcer: a failure tally and the limit it is compared
        /// against.
        /// </summary>
        private class LicenseState
        {
            internal int AllowedCount;
            internal int FailureCount;
        }

        /// <summary>
        /// One-shot enforcement object driven by CheckTimer. Counters is assigned from outside and
        /// must be set before the timer fires.
        /// </summary>
        private class LicenseEnforcer
        {
            internal static LicenseEnforcer Instance;
            internal Timer CheckTimer;
            internal LicenseState Counters;
            private bool CountersIncremented;
            private LicenseData LicenseData;
            private Assembly CallingAssembly;

            public LicenseEnforcer(LicenseData licenseData, Assembly callingAssembly)
            {
                CallingAssembly = callingAssembly;
                LicenseData = licenseData;
            }

            public void Dispose()
            {
                if (CheckTimer != null)
                {
                    CheckTimer.Dispose();
                }
                Instance = null;
            }

            /// <summary>
            /// Disposes its own timer first, so each enforcer acts on one tick only.
            /// CountersIncremented keeps a single instance from counting the same failure twice.
            /// </summary>
            internal void Enforce(object state)
            {
                try
                {
                    CheckTimer.Dispose();
                }
                catch
                {
                }
                if (!CountersIncremented)
                {
                    Counters.FailureCount++;
                    CountersIncremented = true;
                }
                try
                {
                    // With Flag40 set, enforcement triggers once FailureCount reaches
                    // AllowedCount. For example, AllowedCount 3 and FailureCount 2 before this
                    // tick becomes 3, and 3 <= 3 triggers. Without Flag40, any positive
                    // FailureCount triggers.
                    if (LicenseData.Flag40 && Counters.AllowedCount <= Counters.FailureCount || !LicenseData.Flag40 && Counters.FailureCount > 0)
                    {
                        // Flag14 selects UsageLimitExceeded over LicenseInvalid. The chosen action
                        // is then read back with GetAction and recorded in the place matching the
                        // key source.
                        if (LicenseData != null && LicenseData.Flag14)
                        {
                            HostEnvironment.HostContext.GetCurrent().SetAction(HostEnvironment.ProtectionAction.UsageLimitExceeded);
                        }
                        else
                        {
                            HostEnvironment.HostContext.GetCurrent().SetAction(HostEnvironment.ProtectionAction.LicenseInvalid);
                        }
                        if (HostEnvironment.HostContext.GetCurrent().GetKeySource() == HostEnvironment.KeySourceKind.LocalDisk)
                        {
                            HostEnvironment.HostContext.GetCurrent().RecordOnDisk(HostEnvironment.HostContext.GetCurrent().GetAction());
                        }
                        if (HostEnvironment.HostContext.GetCurrent().GetKeySource() == HostEnvironment.KeySourceKind.ExternalAssembly)
                        {
                            HostEnvironment.HostContext.GetCurrent().RecordInAssembly(HostEnvironment.HostContext.GetCurrent().GetAction());
                        }
                        // With Flag55, the Text66 message is shown. If Flag43 is also set, the
                        // reminder timer is scheduled first (when timerEnabled) and the main
                        // window disabled before the message appears.
                        if (LicenseData.Flag55)
                        {
                            if (LicenseData.Flag43)
                            {
                                if (AppLicenseProvider.timerEnabled)
                                {
                                    // The reminder fires after timerDelay and then every 30000 ms,
                                    // though its callback disposes the timer on the first tick.
                                    ClockWatchdog.ReminderTimerInstance = new Timer(new TimerCallback(new ClockWatchdog().OnReminderTick), null, AppLicenseProvider.timerDelay, 30000);
                                }
                                try
                                {
                                    AppLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                }
                                catch
                                {
                                }
                            }
                            string message = LicenseData.Text66;
                            AppLicenseProvider.ShowMessage(message);
                        }
                        // With Flag43, the process ends with exit code 1. This runs after any
                        // message step above, and errors are swallowed.
                        if (LicenseData.Flag43)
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
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Holds the static reminder timer scheduled by LicenseEnforcer; each tick disposes that
        /// timer and ends the process with exit code 1.
        /// </summary>
        private class ClockWatchdog
        {
            internal static Timer ReminderTimerInstance;

            internal void OnReminderTick(object state)
            {
                ReminderTimerInstance.Dispose();
                try
                {
                    AppLicenseProvider.TerminateProcess(AppLicenseProvider.GetCurrentProcess(), 1);
                }
                catch
                {
                }
            }
        }

        private partial class PayloadLoader
        {
            internal static PayloadLoader Instance;
            internal Timer LoadTimer;
            internal LicenseState UsageCounters;
            private bool IsLoaded;
            private LicenseData LicenseData;
            private LicenseRecord Source;
            private Type TargetType;
            private byte[] EncryptedAssembly = new byte[0];
            private byte[] KeyMaterial = new byte[0];

            public PayloadLoader(LicenseData licenseData, LicenseRecord source, Type targetType, byte[] encryptedAssembly, byte[] keyMaterial)
            {
                LicenseData = licenseData;
                Source = source;
                TargetType = targetType;
                EncryptedAssembly = encryptedAssembly;
                KeyMaterial = keyMaterial;
            }

            /// <summary>
            /// Disposes the load timer if one was assigned and clears the static Instance.
            /// </summary>
            public void Dispose()
            {
                if (LoadTimer != null)
                {
                    LoadTimer.Dispose();
                }
                Instance = null;
            }
        }
    }
}
