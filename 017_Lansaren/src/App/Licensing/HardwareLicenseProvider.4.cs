using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Management;
using System.IO.Compression;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Windows.Forms;
using System.Runtime.Versioning;
using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Microsoft.Win32;
using App.Security;
using Licensing;
namespace App.Licensing
{
	internal partial class HardwareLicenseProvider : LicenseProvider
	{
		internal partial class LicenseData
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal bool MatchesLiteral(string value)
			{
				return value == PayloadDecryptor.LookupString(468);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal int ParseInt(string value)
			{
				return Convert.ToInt32(value);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal string DecodeBase64Unicode(string value)
			{
				if (value.Length != 0)
				{
					byte[] bytes = Convert.FromBase64String(value);
					return Encoding.Unicode.GetString(bytes, 0, bytes.Length).Trim();
				}
				return "";
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal DateTime ParseDate(string value)
			{
				string year = value.Substring(0, 4);
				string month = value.Substring(4, 2);
				string day = value.Substring(6, 2);
				return new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day), 0, 0, 0);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool AlwaysTrue()
			{
				return true;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool AlwaysFalse()
			{
				return false;
			}
		}

		internal class KeyedHasher
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public KeyedHasher(string url)
			{
				this.innerProxy = new ActivationService(url);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] ActivateRaw(byte[] request)
			{
				return ((ActivationService)this.innerProxy).Activate(request);
			}

			private object innerProxy;
		}

		[DesignerCategory("code")]
		[WebServiceBinding(Name = "ActivationServiceSoap", Namespace = "http://tempuri.org/")]
		[DebuggerStepThrough]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		internal class ActivationService : SoapHttpClientProtocol
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationService(string url)
			{
				this.Url = url;
			}

			public event ActivateCompletedEventHandler ActivateCompleted
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				add
				{
					ActivateCompletedEventHandler current = this.activateCompletedHandler;
					ActivateCompletedEventHandler previous;
					do
					{
						previous = current;
						ActivateCompletedEventHandler combined = (ActivateCompletedEventHandler)Delegate.Combine(previous, value);
						current = Interlocked.CompareExchange<ActivateCompletedEventHandler>(ref this.activateCompletedHandler, combined, previous);
					}
					while ((object)current != (object)previous);
				}
				[MethodImpl(MethodImplOptions.NoInlining)]
				remove
				{
					ActivateCompletedEventHandler current = this.activateCompletedHandler;
					ActivateCompletedEventHandler previous;
					do
					{
						previous = current;
						ActivateCompletedEventHandler remaining = (ActivateCompletedEventHandler)Delegate.Remove(previous, value);
						current = Interlocked.CompareExchange<ActivateCompletedEventHandler>(ref this.activateCompletedHandler, remaining, previous);
					}
					while ((object)current != (object)previous);
				}
			}

			[SoapDocumentMethod("http://tempuri.org/Activate", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped, RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/")]
			[return: XmlElement(DataType = "base64Binary")]
			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] Activate([XmlElement(DataType = "base64Binary")] byte[] license)
			{
				return (byte[])this.Invoke(PayloadDecryptor.LookupString(1228), new object[]
				{
					license
				})[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public IAsyncResult BeginActivate(byte[] license, AsyncCallback callback, object asyncState)
			{
				return this.BeginInvoke(PayloadDecryptor.LookupString(1228), new object[]
				{
					license
				}, callback, asyncState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] EndActivate(IAsyncResult asyncResult)
			{
				return (byte[])this.EndInvoke(asyncResult)[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsync(byte[] license)
			{
				this.ActivateAsyncWithState(license, null);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsyncWithState(byte[] license, object userState)
			{
				if (this.activateCompletedDelegate == null)
				{
					this.activateCompletedDelegate = new SendOrPostCallback(this.OnActivateOperationCompleted);
				}
				this.InvokeAsync(PayloadDecryptor.LookupString(1228), new object[]
				{
					license
				}, this.activateCompletedDelegate, userState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			private void OnActivateOperationCompleted(object state)
			{
				if (this.activateCompletedHandler != null)
				{
					InvokeCompletedEventArgs invokeCompletedEventArgs = (InvokeCompletedEventArgs)state;
					this.activateCompletedHandler(this, new ActivateCompletedEventArgs(invokeCompletedEventArgs.Results, invokeCompletedEventArgs.Error, invokeCompletedEventArgs.Cancelled, invokeCompletedEventArgs.UserState));
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void CancelActivate(object userState)
			{
				base.CancelAsync(userState);
			}

			private SendOrPostCallback activateCompletedDelegate;

			private ActivateCompletedEventHandler activateCompletedHandler;
		}

		[GeneratedCode("wsdl", "2.0.50727.42")]
		[DebuggerStepThrough]
		[DesignerCategory("code")]
		internal class ActivateCompletedEventArgs : AsyncCompletedEventArgs
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal ActivateCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState)
			{
				this.activateResults = results;
			}

			public byte[] Result
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				get
				{
					base.RaiseExceptionIfNecessary();
					return (byte[])this.activateResults[0];
				}
			}

			private object[] activateResults;
		}

		private class LicenseCheckTimer
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void TryStartShutdown(object state)
			{
				bool lockTaken = false;
				object lockObject = null;
				try
				{
					Monitor.Enter(lockObject = LicenseCheckTimer.syncLock, ref lockTaken);
					if (!LicenseCheckTimer.shutdownScheduled && HardwareLicenseProvider.isVerified)
					{
						LicenseCheckTimer.shutdownScheduled = true;
						HardwareLicenseProvider.LoadLicense(true);
						LicenseCheckTimer.DisposeCheckTimer();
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

			[MethodImpl(MethodImplOptions.NoInlining)]
			public static void DisposeCheckTimer()
			{
				if (LicenseCheckTimer.CheckTimer != null)
				{
					LicenseCheckTimer.CheckTimer.Dispose();
				}
				LicenseCheckTimer.CheckTimer = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseCheckTimer()
			{
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			static LicenseCheckTimer()
			{
				LicenseCheckTimer.shutdownScheduled = false;
				LicenseCheckTimer.syncLock = new object();
			}

			internal static System.Threading.Timer CheckTimer;

			private static bool shutdownScheduled;

			private static object syncLock;
		}

		private class HttpHeartbeat
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void HandleLicenseResult(HardwareLicenseProvider.LicenseData licenseData)
			{
				if (licenseData.AllowPrivateMode)
				{
					string message = licenseData.Checksum;
					if (licenseData.AllowLogging)
					{
						if (HardwareLicenseProvider.ValidationEnabled)
						{
							HardwareLicenseProvider.ClockGuard.ExpiryTimer = new System.Threading.Timer(new TimerCallback(new HardwareLicenseProvider.ClockGuard().Close2), null, HardwareLicenseProvider.StatusCode, 30000);
						}
						try
						{
							HardwareLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
						}
						catch
						{
						}
					}
					HardwareLicenseProvider.ShowMessage(message);
				}
				if (licenseData.AllowLogging)
				{
					try
					{
						HardwareLicenseProvider.TerminateProcess(HardwareLicenseProvider.GetCurrentProcess(), 1);
					}
					catch
					{
					}
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public HttpHeartbeat(ulong licenseId, byte[] licenseKey, Guid installationGuid, int maxAgeSeconds, string serverUrl, int retryCount, HardwareLicenseProvider.LicenseData activationState)
			{
				this.licenseId = licenseId;
				this.licenseKey = licenseKey;
				this.installationGuid = installationGuid;
				this.maxAgeSeconds = maxAgeSeconds;
				this.serverUrl = serverUrl;
				this.retryCount = retryCount;
				this.activationState = activationState;
				this.lastValidated = DateTime.Now;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeTimer()
			{
				if (this.checkTimer != null)
				{
					this.checkTimer.Dispose();
				}
				HardwareLicenseProvider.HttpHeartbeat.Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void RevalidateLicense(object state)
			{
				if ((DateTime.Now - this.lastValidated).TotalSeconds > (double)this.maxAgeSeconds)
				{
					if (LicenseGuard.GetState().GetStorageLocation() == StorageLocation.Local)
					{
						LicenseGuard.GetState().NotifyLocal(NotificationKind.ValidationExpired);
					}
					if (LicenseGuard.GetState().GetStorageLocation() == StorageLocation.ExternalAssembly)
					{
						LicenseGuard.GetState().NotifyExternal(NotificationKind.ValidationExpired);
					}
					this.DisposeTimer();
					LicenseGuard.HandleExpiry();
					HardwareLicenseProvider.HttpHeartbeat.HandleLicenseResult(this.activationState);
					return;
				}
				try
				{
					byte[] idBytes = BitConverter.GetBytes(this.licenseId);
					byte[] challenge = new byte[8];
					using (RandomNumberGenerator random = RandomNumberGenerator.Create())
					{
						random.GetBytes(challenge);
					}
					byte[] request = new byte[33 + this.licenseKey.Length];
					request[0] = 1;
					Array.Copy(idBytes, 0, request, 1, 8);
					Array.Copy(challenge, 0, request, 9, 8);
					Array.Copy(this.installationGuid.ToByteArray(), 0, request, 17, 16);
					Array.Copy(this.licenseKey, 0, request, 33, this.licenseKey.Length);
					HardwareLicenseProvider.KeyedHasher hasher = new HardwareLicenseProvider.KeyedHasher(this.serverUrl);
					byte[] response = hasher.ActivateRaw(request);
					if (response != null && response.Length >= 8)
					{
						byte[] decrypted = new byte[0];
						SymmetricAlgorithm symmetricAlgorithm = PayloadDecryptor.CreateSymmetricAlgorithm();
						symmetricAlgorithm.Mode = CipherMode.CBC;
						ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(HardwareLicenseProvider.Payload, HardwareLicenseProvider.Key);
						using (MemoryStream memoryStream = new MemoryStream())
						{
							using (CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write))
							{
								cryptoStream.Write(response, 0, response.Length);
								cryptoStream.FlushFinalBlock();
								decrypted = memoryStream.ToArray();
								memoryStream.Close();
								cryptoStream.Close();
							}
						}
						if (decrypted != null && decrypted.Length == 8 && HardwareLicenseProvider.BytesEqualAt(decrypted, challenge, 0, 0, 8))
						{
							this.lastValidated = DateTime.Now;
						}
					}
				}
				catch
				{
				}
			}

			internal static HardwareLicenseProvider.HttpHeartbeat Instance;

			internal System.Threading.Timer checkTimer;

			private ulong licenseId;

			private byte[] licenseKey;

			private int maxAgeSeconds;

			private string serverUrl;

			private DateTime lastValidated;

			private Guid installationGuid;

			private int retryCount;

			private HardwareLicenseProvider.LicenseData activationState;
		}

		private partial class ActivationSession
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			private static void ForwardLicenseState(HardwareLicenseProvider.LicenseData licenseData)
			{
				HardwareLicenseProvider.HttpHeartbeat.HandleLicenseResult(licenseData);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationSession(ulong seed, byte[] key, Guid machineId, int maxAgeSeconds, string serverUrl, int retryCount, HardwareLicenseProvider.LicenseData status, IPayloadTransformer transform, ChannelFactory<IPayloadTransformer> channelFactory)
			{
				this.SeedValue = seed;
				this.Key = key;
				this.MachineId = machineId;
				this.MaxAgeSeconds = maxAgeSeconds;
				this.serverUrl = serverUrl;
				this.retryCount = retryCount;
				this.Status = status;
				this.Transform = transform;
				this.LastValidated = DateTime.Now;
				this.channelFactory = channelFactory;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeRefreshTimer()
			{
				if (this.refreshTimer != null)
				{
					this.refreshTimer.Dispose();
				}
				HardwareLicenseProvider.ActivationSession.Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CloseServiceProxy()
			{
				IChannel channel = null;
				try
				{
					if (this.Transform != null)
					{
						channel = (IChannel)this.Transform;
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
				finally
				{
					this.Transform = null;
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CreateServiceProxy()
			{
				this.IsDisabled = true;
				try
				{
					this.Transform = this.channelFactory.CreateChannel();
				}
				catch
				{
				}
				this.IsDisabled = false;
			}

			internal static HardwareLicenseProvider.ActivationSession Instance;

			internal System.Threading.Timer refreshTimer;

			private ulong SeedValue;

			private byte[] Key;

			private int MaxAgeSeconds;

			private string serverUrl;

			private DateTime LastValidated;

			private Guid MachineId;

			private int retryCount;

			private IPayloadTransformer Transform;

			private HardwareLicenseProvider.LicenseData Status;

			private ChannelFactory<IPayloadTransformer> channelFactory;

			private bool IsDisabled;
		}
	}
}
