using System;
using System.Xml.Serialization;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Data;
using System.Text;
using System.IO;
using System.Windows.Forms;
using System.Threading;
using System.Security.Cryptography;
using System.Security;

namespace Licensing2
{
    internal partial class LicenseGuard : LicenseProvider
    {
        internal partial class LicenseData3
        {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal int ParseInt(string text)
            {
                return Convert.ToInt32(text);
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal string DecodeBase64Text(string text)
            {
                if (text.Length > 0)
                {
                    byte[] data = Convert.FromBase64String(text);
                    return System.Text.Encoding.Unicode.GetString(data, 0, data.Length).Trim();
                }
                return "";
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal DateTime ParseDate(string text)
            {
                // 从字符串提取数据,构造成 DateTime 值
                string year = text.Substring(0, 4);
                string month = text.Substring(4, 2);
                string day = text.Substring(6, 2);
                return new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day));
            }

            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal static bool AlwaysTrue()
            {
                bool picReport = true;

                return picReport;


            }

            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
                internal static bool AlwaysFalse()
            {
                bool Bl_1 = false;
                return Bl_1;
            }
        }

        internal class SecureTransport
        {
            private object client;

            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public SecureTransport(string url)
            {
                client = new LicenseGuard.ActivationService(url);
            }

            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public byte[] SendRequest(byte[] request)
            {
                return ((LicenseGuard.ActivationService)client).Activate(request);
            }
        }

        private class RevalidationTimer
        {
            // Fields
            internal static System.Threading.Timer RefreshTimer;
            private static bool isInitialized;
            private static object syncRoot;
            // Methods
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            static RevalidationTimer()
            {
                isInitialized = false;
                syncRoot = new object();
            }

            // Methods
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal static void StartOnce(object state)
            {
                bool bl = false;
                object tmp = null;
                try
                {
                    Monitor.Enter(tmp = syncRoot, ref bl);
                    if (!isInitialized && LicenseGuard.IsCancelled)
                    {
                        isInitialized = true;
                        LicenseGuard.LoadLicense(true);
                        DisposeTimer();
                    }
                }
                finally
                {
                    if (bl)
                    {
                        Monitor.Exit(tmp);
                    }
                }
            }

            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public static void DisposeTimer()
            {
                if (RefreshTimer != null)
                {
                    RefreshTimer.Dispose();
                }
                RefreshTimer = null;
            }
        }

        private class PollingSession
        {
            internal static LicenseGuard.PollingSession Instance;
            internal System.Threading.Timer CheckTimer;
            private ulong productId;
            private byte[] licenseData;
            private int maxAgeSeconds;
            private string activationUrl;
            private DateTime lastCheck;
            private Guid machineId;
            private int statusCode;
            private LicenseGuard.LicenseData3 parser;
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal static void ApplyResult(LicenseGuard.LicenseData3 result)
            {
                if (result.AllowDeveloperMode)
                {
                    string text = result.Folder;
                    if (result.AllowSave)
                    {
                        if (LicenseGuard.IsValid)
                        {
                            LicenseGuard.KeepAliveTimer.ReminderTimer = new System.Threading.Timer(new System.Threading.TimerCallback(new LicenseGuard.KeepAliveTimer().OnReminder), null, LicenseGuard.TimerDueMs, 30000);
                        }
                        try
                        {
                            LicenseGuard.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                        }
                        catch
                        {
                        }
                    }

                    ShowMessage(text);
                }
                if (result.AllowSave)
                {


                    try
                    {
                        LicenseGuard.TerminateProcess(LicenseGuard.GetCurrentProcess(), 1);
                    }
                    catch
                    {

                    }


                }
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public PollingSession(ulong productId, byte[] licenseData, Guid machineId, int maxAgeSeconds, string activationUrl, int statusCode, LicenseGuard.LicenseData3 parser)
            {
                this.productId = productId;
                this.licenseData = licenseData;
                this.machineId = machineId;
                this.maxAgeSeconds = maxAgeSeconds;
                this.activationUrl = activationUrl;
                this.statusCode = statusCode;
                this.parser = parser;
                this.lastCheck = DateTime.Now;
            }

            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void ReleaseTimer()
            {
                if (CheckTimer != null)
                {
                    CheckTimer.Dispose();
                }
                Instance = null;
            }

            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")]
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Reliability", "CA2000:DisposeObjectsBeforeLosingScope")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal void OnTimerElapsed(object state)
            {
                if ((DateTime.Now - this.lastCheck).TotalSeconds > (double)this.maxAgeSeconds)
                {
                    if (Licensing.LicenseService.GetInstance().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == Licensing.StorageKind.HDD)
                    {
                        Licensing.LicenseService.GetInstance().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(ActivationHost.ActivationResult.ServerUnreachable);
                    }
                    if (Licensing.LicenseService.GetInstance().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() == Licensing.StorageKind.ExternalAssembly)
                    {
                        Licensing.LicenseService.GetInstance().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(ActivationHost.ActivationResult.ServerUnreachable);
                    }
                    this.ReleaseTimer();
                    Licensing.LicenseService.ScheduleRevocationCheck();
                    ApplyResult(this.parser);
                    return;
                }
                try
                {
                    byte[] bytes = BitConverter.GetBytes(this.productId);
                    byte[] nonce = new byte[8];
                    using (RandomNumberGenerator random = RandomNumberGenerator.Create())
                    {
                        random.GetBytes(nonce);
                    }
                    byte[] request = new byte[33 + this.licenseData.Length];
                    request[0] = 1;
                    Array.Copy(bytes, 0, request, 1, 8);
                    Array.Copy(nonce, 0, request, 9, 8);
                    Array.Copy(this.machineId.ToByteArray(), 0, request, 17, 16);
                    Array.Copy(this.licenseData, 0, request, 33, this.licenseData.Length);

                    LicenseGuard.SecureTransport transport = new LicenseGuard.SecureTransport(this.activationUrl);

                    byte[] response = transport.SendRequest(request);
                    if (response != null && response.Length >= 8)
                    {
                        byte[] decrypted = new byte[0];
                        SymmetricAlgorithm symmetricAlgorithm = App.Resources2.EmbeddedResourceDecryptor.hc();
                        symmetricAlgorithm.Mode = CipherMode.CBC;


                        // Key and IV
                        ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(LicenseGuard.KeyMaterial, LicenseGuard.IvBytes);
                        MemoryStream ms = new MemoryStream();
                        CryptoStream cs = new CryptoStream(ms, transform, CryptoStreamMode.Write);
                        cs.Write(response, 0, response.Length);
                        cs.FlushFinalBlock();

                        decrypted = ms.ToArray();
                        ms.Close();
                        cs.Close();
                        if (decrypted != null && decrypted.Length == 8)
                        {
                            if (LicenseGuard.BytesEqualAt(decrypted, nonce, 0, 0, 8))
                            {
                                this.lastCheck = DateTime.Now;
                            }
                        }
                    }
                }
                catch
                {
                }
            }
        }

        [DesignerCategory("code")]
        [System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42")]
        [System.Diagnostics.DebuggerStepThrough]
        [WebServiceBinding(Name = "ActivationServiceSoap", Namespace = "http://tempuri.org/")]
        internal class ActivationService : SoapHttpClientProtocol
        {
            // Fields
            private System.Threading.SendOrPostCallback activateCallback;
            private LicenseGuard.DataReceivedHandler activateCompleted;
            // Events
            public event LicenseGuard.DataReceivedHandler ActivateCompleted
            {
                [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
                add
                {
                    LicenseGuard.DataReceivedHandler eventHandler = this.activateCompleted;
                    LicenseGuard.DataReceivedHandler eventHandler2;
                    do
                    {
                        eventHandler2 = eventHandler;
                        LicenseGuard.DataReceivedHandler value2 = (LicenseGuard.DataReceivedHandler)Delegate.Combine(eventHandler2, value);
                        eventHandler = Interlocked.CompareExchange<LicenseGuard.DataReceivedHandler>(ref this.activateCompleted, value2, eventHandler2);
                    }
                    while (eventHandler != eventHandler2);
                }
                [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
                remove
                {
                    LicenseGuard.DataReceivedHandler eventHandler = this.activateCompleted;
                    LicenseGuard.DataReceivedHandler eventHandler2;
                    do
                    {
                        eventHandler2 = eventHandler;
                        LicenseGuard.DataReceivedHandler value2 = (LicenseGuard.DataReceivedHandler)Delegate.Remove(eventHandler2, value);
                        eventHandler = Interlocked.CompareExchange<LicenseGuard.DataReceivedHandler>(ref this.activateCompleted, value2, eventHandler2);
                    }
                    while (eventHandler != eventHandler2);
                }
            }
            // Methods
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            [SoapDocumentMethod("http://tempuri.org/Activate", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
            [return: System.Xml.Serialization.XmlElementAttribute(DataType = "base64Binary")]
            public byte[] Activate([System.Xml.Serialization.XmlElementAttribute(DataType = "base64Binary")] byte[] license)
            {
                object[] array = this.Invoke(App.Resources2.EmbeddedResourceDecryptor.GetString(1060), new object[]
                {
                    license
                });
                return (byte[])array[0];
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public IAsyncResult BeginActivate(byte[] license, AsyncCallback callback, object asyncState)
            {
                return this.BeginInvoke(App.Resources2.EmbeddedResourceDecryptor.GetString(1060), new object[]
                {
                    license
                }, callback, asyncState);
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public byte[] EndActivate(IAsyncResult asyncResult)
            {
                object[] array = this.EndInvoke(asyncResult);
                return (byte[])array[0];
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void ActivateAsync(byte[] license)
            {
                this.ActivateAsyncWithState(license, null);
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void ActivateAsyncWithState(byte[] license, object userState)
            {
                if (this.activateCallback == null)
                {
                    this.activateCallback = new SendOrPostCallback(this.OnActivateCompleted);
                } 
                this.InvokeAsync(App.Resources2.EmbeddedResourceDecryptor.GetString(1060), new object[]
                {
                    license
                }, this.activateCallback, userState);
            }
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Reliability", "CA2000:DisposeObjectsBeforeLosingScope")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            private void OnActivateCompleted(object arg)
            {
                if (this.activateCompleted != null)
                {
                    InvokeCompletedEventArgs invokeCompletedEventArgs = (InvokeCompletedEventArgs)arg;
                    this.activateCompleted(this, new LicenseGuard.ActivateCompletedEventArgs(invokeCompletedEventArgs.Results, invokeCompletedEventArgs.Error, invokeCompletedEventArgs.Cancelled, invokeCompletedEventArgs.UserState));
                }
            }
            /// <remarks/>
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void CancelActivate(object userState)
            {
                this.CancelAsync(userState);
            }
            // Methods
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1810:InitializeReferenceTypeStaticFieldsInline")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public ActivationService(string url)
            {
                this.Url = url;
            }
        }

        [System.Diagnostics.DebuggerStepThrough]
        [DesignerCategory("code")]
        [System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42")]
        internal class ActivateCompletedEventArgs : AsyncCompletedEventArgs
        {
            // Fields
            private object[] results;
            // Methods
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal ActivateCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState)
            {
                this.results = results;
            }

            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public byte[] Result()
            {
                base.RaiseExceptionIfNecessary();
                return (byte[])this.results[0];
            }
        }

        private partial class ServiceSession
        {
            // Fields
            internal static LicenseGuard.ServiceSession Instance;
            internal System.Threading.Timer CheckTimer;
            private ulong LicenseId;
            private byte[] Payload;
            private int RefreshIntervalSeconds;
            private string activationUrl;
            private System.DateTime LastRefresh;
            private System.Guid ProductGuid;
            private int statusCode;
            private IActivationServiceChannel Cipher;
            private LicenseGuard.LicenseData3 Info;
            private System.ServiceModel.ChannelFactory<IActivationServiceChannel> channelFactory;

            private bool IsDisabled;
            // Methods
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Reliability", "CA2000:DisposeObjectsBeforeLosingScope")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            private static void ForwardResult(LicenseGuard.LicenseData3 result)
            {
                LicenseGuard.PollingSession.ApplyResult(result);

            }
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1810:InitializeReferenceTypeStaticFieldsInline")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public ServiceSession(ulong licenseId, byte[] payload, System.Guid productGuid, int refreshIntervalSeconds, string activationUrl, int statusCode, LicenseGuard.LicenseData3 info, IActivationServiceChannel cipher, System.ServiceModel.ChannelFactory<IActivationServiceChannel> channelFactory)
            {
                this.LicenseId = licenseId;
                this.Payload = payload;
                this.ProductGuid = productGuid;
                this.RefreshIntervalSeconds = refreshIntervalSeconds;
                this.activationUrl = activationUrl;
                this.statusCode = statusCode;
                this.Info = info;
                this.Cipher = cipher;
                this.LastRefresh = DateTime.Now;
                this.channelFactory = channelFactory;
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public void ReleaseTimer()
            {
                if (CheckTimer != null)
                {
                    CheckTimer.Dispose();
                }
                Instance = null;
            }
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal void CloseChannel()
            {
                System.ServiceModel.Channels.IChannel channel_ = null;
                try
                {
                    try
                    {
                        if (this.Cipher != null)
                        {
                            channel_ = (System.ServiceModel.Channels.IChannel)this.Cipher;
                            if (channel_.State != System.ServiceModel.CommunicationState.Faulted)
                            {
                                channel_.Close();
                            }
                            else
                            {
                                channel_.Abort();
                            }
                        }
                    }
                    catch (System.ServiceModel.CommunicationException)
                    {
                        if (channel_ != null)
                        {
                            channel_.Abort();
                        }
                    }
                    catch (System.TimeoutException)
                    {
                        if (channel_ != null)
                        {
                            channel_.Abort();
                        }
                    }
                    catch (System.Exception)
                    {
                        if (channel_ != null)
                        {
                            channel_.Abort();
                        }
                    }
                }
                finally
                {
                    this.Cipher = null;
                }
                return;
            }
            [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal void CreateChannel()
            {
                this.IsDisabled = true;
                try
                {
                    this.Cipher = this.channelFactory.CreateChannel();
                }
                catch
                {
                }
                this.IsDisabled = false;
                return;
            }
        }
    }
}
