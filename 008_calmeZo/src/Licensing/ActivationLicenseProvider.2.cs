namespace Licensing {
    internal partial class ActivationLicenseProvider : System.ComponentModel.LicenseProvider {
        internal partial class LicenseData2 {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal int ParseInt(string text) { return System.Convert.ToInt32(text); }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal string DecodeBase64Text(string text) {
                if (text.Length != 0)
                {
                    byte[] bytes = System.Convert.FromBase64String(text);
                    return System.Text.Encoding.Unicode.GetString(bytes, 0, bytes.Length).Trim();
                }
                return "";
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal System.DateTime ParseDate(string text) {
                string year = text.Substring(0, 4);
                string month = text.Substring(4, 2);
                string day = text.Substring(6, 2);
                return new System.DateTime(System.Convert.ToInt32(year), System.Convert.ToInt32(month), System.Convert.ToInt32(day));
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            static LicenseData2() { Bootstrapper.SLV0fFIsptsZtjvFft17(); }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal static bool AlwaysTrue() { return true; }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal static bool AlwaysFalse() { return false; }
        }

        internal class ActivationRequestSender {
            private object wrappedClient;

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public ActivationRequestSender(string url) {
                Bootstrapper.SLV0fFIsptsZtjvFft17();
                wrappedClient = new ActivationSoapClient(url);
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public byte[] Activate2(byte[] request) { return ((ActivationSoapClient)wrappedClient).Activate(request); }
        }

        [System.ComponentModel.DesignerCategory("code")]
        [System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42")]
        [System.Diagnostics.DebuggerStepThrough]
        [System.Web.Services.WebServiceBinding(Name = "ActivationServiceSoap", Namespace = "http://tempuri.org/")]
        internal class ActivationSoapClient : System.Web.Services.Protocols.SoapHttpClientProtocol {
            private System.Threading.SendOrPostCallback activateCompletedCallback;
            private ActivateCompletedEventHandler activateCompletedHandler;

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public ActivationSoapClient(string url) {
                Bootstrapper.SLV0fFIsptsZtjvFft17();
                this.Url = url;
            }

            public event ActivateCompletedEventHandler ActivateCompleted {
                [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
                add {
                    ActivateCompletedEventHandler current = activateCompletedHandler;
                    ActivateCompletedEventHandler previous;
                    do {
                        previous = current;
                        ActivateCompletedEventHandler combined = (ActivateCompletedEventHandler)System.Delegate.Combine(previous, value);
                        current = System.Threading.Interlocked.CompareExchange(ref activateCompletedHandler, combined, previous);
                    } while ((object)current != (object)previous);
                }

                [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
                remove {
                    ActivateCompletedEventHandler current = activateCompletedHandler;
                    ActivateCompletedEventHandler previous;
                    do {
                        previous = current;
                        ActivateCompletedEventHandler remaining = (ActivateCompletedEventHandler)System.Delegate.Remove(previous, value);
                        current = System.Threading.Interlocked.CompareExchange(ref activateCompletedHandler, remaining, previous);
                    } while ((object)current != (object)previous);
                }
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/Activate", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
            [return: System.Xml.Serialization.XmlElement(DataType = "base64Binary")]
            public byte[] Activate([System.Xml.Serialization.XmlElement(DataType = "base64Binary")] byte[] license) {
                object[] results;
                object[] parameters = new object[1];
                parameters[0] = license;
                results = Invoke(StringTable.ep(1716), parameters);
                return (byte[])results[0];
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public System.IAsyncResult BeginActivate(byte[] license, System.AsyncCallback callback, object asyncState) {
                object[] parameters = new object[1];
                parameters[0] = license;
                return BeginInvoke(StringTable.ep(1716), parameters, callback, asyncState);
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public byte[] EndActivate(System.IAsyncResult asyncResult) {
                object[] results = EndInvoke(asyncResult);
                return (byte[])results[0];
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void ActivateAsync(byte[] license) {
                ActivateAsyncCore(license, null);
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void ActivateAsyncCore(byte[] license, object userState) {
                if (activateCompletedCallback == null) {
                    activateCompletedCallback = OnActivateCompleted;
                }
                object[] parameters = new object[1];
                parameters[0] = license;
                InvokeAsync(StringTable.ep(1716), parameters, activateCompletedCallback, userState);
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            private void OnActivateCompleted(object arg) {
                if (activateCompletedHandler != null) {
                    System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = (System.Web.Services.Protocols.InvokeCompletedEventArgs)arg;
                    activateCompletedHandler(this, new ActivateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
                }
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void CancelActivateAsync(object userState) {
                this.CancelAsync(userState);
            }
        }

        [System.ComponentModel.DesignerCategory("code")]
        [System.Diagnostics.DebuggerStepThrough]
        [System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42")]
        internal class ActivateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
            private object[] activateResults;

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal ActivateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState)
                : base(exception, cancelled, userState) {
                Bootstrapper.SLV0fFIsptsZtjvFft17();
                activateResults = results;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            [System.Runtime.CompilerServices.SpecialName]
            public byte[] Result() {
                RaiseExceptionIfNecessary();
                return (byte[])activateResults[0];
            }
        }

        private class ActivationWatcher2 {
            internal static System.Threading.Timer ExpiryTimer;
            private static bool isInitialized;
            private static object syncRoot;

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal static void TryInitialize(object state) {
                bool lockTaken = false;
                object lockObject = default;
                try {
                    System.Threading.Monitor.Enter(lockObject = syncRoot, ref lockTaken);
                    if (!isInitialized && exitHandled) {
                        isInitialized = true;
                        Initialize(true);
                        DisposeExpiryTimer();
                    }
                } finally {
                    if (lockTaken) {
                        System.Threading.Monitor.Exit(lockObject);
                    }
                }
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public static void DisposeExpiryTimer() {
                if (ExpiryTimer != null) {
                    ExpiryTimer.Dispose();
                }
                ExpiryTimer = null;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public ActivationWatcher2() { Bootstrapper.SLV0fFIsptsZtjvFft17(); }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            static ActivationWatcher2() {
                Bootstrapper.SLV0fFIsptsZtjvFft17();
                isInitialized = false;
                syncRoot = new object();
            }
        }

        private class ActivationTimer {
            internal static ActivationTimer Instance;
            internal System.Threading.Timer CheckTimer;
            private ulong licenseId;
            private byte[] payload;
            private int intervalSeconds;
            private string serverUrl;
            private System.DateTime lastVerified;
            private System.Guid productGuid;
            private int productCode;
            private LicenseData2 converter;

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal static void HandleCheckResult(LicenseData2 license) {
                if (license.EnableCompression)
                {
                    string message = license.FeedbackUrl;
                    if (license.AllowSkipUpdate)
                    {
                        if (timerEnabled)
                        {
                            ReminderCallbackHolder.ExitTimer = new System.Threading.Timer(new ReminderCallbackHolder().OnExpire, null, timerDelay, 30000);
                        }
                        try
                        {
                            EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
                        }
                        catch {}
                    }
                    ShowMessage(message);
                }
                if (license.AllowSkipUpdate)
                {
                    try
                    {
                        TerminateProcess(GetCurrentProcess(), 1);
                    }
                    catch {}
                }
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public ActivationTimer(ulong licenseId, byte[] payload, System.Guid productGuid, int intervalSeconds, string serverUrl, int productCode, LicenseData2 converter) {
                Bootstrapper.SLV0fFIsptsZtjvFft17();
                this.licenseId = licenseId;
                this.payload = payload;
                this.productGuid = productGuid;
                this.intervalSeconds = intervalSeconds;
                this.serverUrl = serverUrl;
                this.productCode = productCode;
                this.converter = converter;
                lastVerified = System.DateTime.Now;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void DisposeTimer() {
                if (CheckTimer != null) {
                    CheckTimer.Dispose();
                }
                Instance = null;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal void RunCheck(object state) {
                if ((System.DateTime.Now - lastVerified).TotalSeconds > intervalSeconds) {
                    if (LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == LicenseHost.ValidationResult.HDD) {
                        LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE((LicenseHost.MessageKind)13);
                    }
                    if (LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == LicenseHost.ValidationResult.ExternalAssembly) {
                        LicenseHost.RuntimeContext.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI((LicenseHost.MessageKind)13);
                    }
                    DisposeTimer();
                    LicenseHost.RuntimeContext.BDKDCLADGMMCCJMKIJNLFCPOAHPNBFEEONJK();
                    HandleCheckResult(converter);
                    return;
                }

                try {
                    byte[] licenseIdBytes = System.BitConverter.GetBytes(licenseId);
                    byte[] nonce = new byte[8];
                    using (System.Security.Cryptography.RandomNumberGenerator random = System.Security.Cryptography.RandomNumberGenerator.Create()) {
                        random.GetBytes(nonce);
                    }

                    byte[] request = new byte[33 + payload.Length];
                    request[0] = 1;
                    System.Array.Copy(licenseIdBytes, 0, request, 1, 8);
                    System.Array.Copy(nonce, 0, request, 9, 8);
                    System.Array.Copy(productGuid.ToByteArray(), 0, request, 17, 16);
                    System.Array.Copy(payload, 0, request, 33, payload.Length);

                    ActivationRequestSender sender = new ActivationRequestSender(serverUrl);
                    byte[] response = sender.Activate2(request);

                    if (response != null && response.Length >= 8) {
                        byte[] decrypted = new byte[0];
                        System.Security.Cryptography.SymmetricAlgorithm algorithm = CryptoHelper.el();
                        algorithm.Mode = System.Security.Cryptography.CipherMode.CBC;
                        System.Security.Cryptography.ICryptoTransform decryptor = algorithm.CreateDecryptor(registrySalt, registryIv);
                        System.IO.MemoryStream output = new System.IO.MemoryStream();
                        System.Security.Cryptography.CryptoStream cryptoStream = new System.Security.Cryptography.CryptoStream(output, decryptor, System.Security.Cryptography.CryptoStreamMode.Write);
                        cryptoStream.Write(response, 0, response.Length);
                        cryptoStream.FlushFinalBlock();
                        decrypted = output.ToArray();
                        output.Close();
                        cryptoStream.Close();

                        if (decrypted != null && decrypted.Length == 8 && MatchBytesAt(decrypted, nonce, 0, 0, 8)) {
                            lastVerified = System.DateTime.Now;
                        }
                    }
                } catch {}
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            static ActivationTimer() { Bootstrapper.SLV0fFIsptsZtjvFft17(); }
        }

        private partial class ActivationState {
            internal static ActivationState Instance;
            internal System.Threading.Timer HeartbeatTimer;
            private ulong Seed;
            private byte[] KeyBytes;
            private int CheckIntervalSeconds;
            private string serverUrl;
            private System.DateTime LastCheck;
            private System.Guid InstallationId;
            private int productCode;
            private ILicenseService Verifier;
            private LicenseData2 License;
            private System.ServiceModel.ChannelFactory<ILicenseService> channelFactory;
            private bool IsDisabled;

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            private static void HandleCheckResult(LicenseData2 license) {
                ActivationTimer.HandleCheckResult(license);
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public ActivationState(ulong seed, byte[] keyBytes, System.Guid installationId, int checkIntervalSeconds, string serverUrl, int productCode, LicenseData2 license, ILicenseService verifier, System.ServiceModel.ChannelFactory<ILicenseService> channelFactory) {
                Bootstrapper.SLV0fFIsptsZtjvFft17();
                Seed = seed;
                KeyBytes = keyBytes;
                InstallationId = installationId;
                CheckIntervalSeconds = checkIntervalSeconds;
                this.serverUrl = serverUrl;
                this.productCode = productCode;
                License = license;
                Verifier = verifier;
                LastCheck = System.DateTime.Now;
                this.channelFactory = channelFactory;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void DisposeHeartbeatTimer() {
                if (HeartbeatTimer != null) {
                    HeartbeatTimer.Dispose();
                }
                Instance = null;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal void CloseChannel() {
                System.ServiceModel.Channels.IChannel channel = null;
                try {
                    if (Verifier != null) {
                        channel = (System.ServiceModel.Channels.IChannel)Verifier;
                        if (channel.State != System.ServiceModel.CommunicationState.Faulted) {
                            channel.Close();
                        } else {
                            channel.Abort();
                        }
                    }
                } catch (System.ServiceModel.CommunicationException) {
                    if (channel != null) { channel.Abort(); }
                } catch (System.TimeoutException) {
                    if (channel != null) { channel.Abort(); }
                } catch (System.Exception) {
                    if (channel != null) { channel.Abort(); }
                } finally {
                    Verifier = null;
                }
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal void CreateChannel() {
                IsDisabled = true;
                try {
                    Verifier = channelFactory.CreateChannel();
                } catch { }
                IsDisabled = false;
            }
        }
    }
}
