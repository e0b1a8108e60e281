using d;
using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Threading;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace Licensing
{
	internal partial class LicenseKeyProvider : LicenseProvider
	{
		internal partial class LicenseSettings
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			static LicenseSettings()
			{
				Bootstrapper.Initialize();
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool IsEnabled()
			{
				return true;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool IsDisabled()
			{
				return false;
			}
		}

		internal class KeyedTransform
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public KeyedTransform(string url)
			{
				Bootstrapper.Initialize();
				this.client = new ActivationServiceClient(url);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] Activate2(byte[] data)
			{
				return this.client.Activate(data);
			}

			private ActivationServiceClient client;
		}

		[DebuggerStepThrough]
		[WebServiceBinding(Name = "ActivationServiceSoap", Namespace = "http://tempuri.org/")]
		[DesignerCategory("code")]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		internal class ActivationServiceClient : global::System.Web.Services.Protocols.SoapHttpClientProtocol
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationServiceClient(string url)
			{
				Bootstrapper.Initialize();
				this.Url = url;
			}

			public event ActivateCompletedEventHandler ActivateCompleted;

			[MethodImpl(MethodImplOptions.NoInlining)]
			[SoapDocumentMethod("http://tempuri.org/Activate", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
			[return: global::System.Xml.Serialization.XmlElement(DataType = "base64Binary")]
			public byte[] Activate([global::System.Xml.Serialization.XmlElement(DataType = "base64Binary")] byte[] license)
			{
				string methodName = Resources.EmbeddedStringReader.GetString(816);
				object[] array = new object[1];
				array[0] = license;
				object[] array2 = this.Invoke(methodName, array);
				return (byte[])array2[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public IAsyncResult BeginActivate(byte[] e, AsyncCallback callback, object asyncState)
			{
				string methodName = Resources.EmbeddedStringReader.GetString(816);
				object[] array = new object[1];
				array[0] = e;
				return base.BeginInvoke(methodName, array, callback, asyncState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] EndActivate(IAsyncResult e)
			{
				object[] array = base.EndInvoke(e);
				return (byte[])array[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsync(byte[] e)
			{
				this.ActivateAsyncWithState(e, null);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsyncWithState(byte[] e, object userState)
			{
				if (this.activateCompletedCallback == null)
				{
					this.activateCompletedCallback = new SendOrPostCallback(this.OnActivateCompleted);
				}
				string method = Resources.EmbeddedStringReader.GetString(816);
				object[] array = new object[1];
				array[0] = e;
				this.InvokeAsync(method, array, this.activateCompletedCallback, userState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			private void OnActivateCompleted(object e)
			{
				if (this.ActivateCompleted != null)
				{
					InvokeCompletedEventArgs invokeCompletedEventArgs = (InvokeCompletedEventArgs)e;
					this.ActivateCompleted(this, new ActivateCompletedEventArgs(invokeCompletedEventArgs.Results, invokeCompletedEventArgs.Error, invokeCompletedEventArgs.Cancelled, invokeCompletedEventArgs.UserState));
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void CancelActivateAsync(object th)
			{
				this.CancelAsync(th);
			}

			private SendOrPostCallback activateCompletedCallback;
		}

		[DebuggerStepThrough]
		[DesignerCategory("code")]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		internal class ActivateCompletedEventArgs : AsyncCompletedEventArgs
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal ActivateCompletedEventArgs(object[] r, Exception e, bool c, object us) : base(e, c, us)
			{
				Bootstrapper.Initialize();
				this.results = r;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] Result()
			{
				base.RaiseExceptionIfNecessary();
				return (byte[])this.results[0];
			}

			private object[] results;
		}

		private class LicenseTimerHost
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void TryStart(object state)
			{
				lock (LicenseTimerHost.syncRoot)
				{
					if (!LicenseTimerHost.started && LicenseKeyProvider.isTrialExpired)
					{
						LicenseTimerHost.started = true;
						LicenseKeyProvider.LoadLicense(true);
						LicenseTimerHost.DisposeTimer();
					}
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public static void DisposeTimer()
			{
				if (LicenseTimerHost.LicenseTimer != null)
				{
					LicenseTimerHost.LicenseTimer.Dispose();
				}
				LicenseTimerHost.LicenseTimer = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseTimerHost()
			{
				Bootstrapper.Initialize();
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			static LicenseTimerHost()
			{
				Bootstrapper.Initialize();
				LicenseTimerHost.started = false;
				LicenseTimerHost.syncRoot = new object();
			}

			internal static Timer LicenseTimer;

			private static bool started;

			private static object syncRoot;
		}

		private class LicenseCheck
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void ApplyState(LicenseKeyProvider.LicenseSettings settings)
			{
				if (settings.CheckTimeZone)
				{
					string message = settings.Comments;
					if (settings.CheckDiskId)
					{
						if (LicenseKeyProvider.IsLicensed)
						{
							LicenseKeyProvider.ReminderCallback.SharedTimer = new Timer(new TimerCallback(new LicenseKeyProvider.ReminderCallback().OnTick), null, LicenseKeyProvider.LicenseStatus, 30000);
						}
						try
						{
							LicenseKeyProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
						}
						catch
						{
						}
					}
					LicenseKeyProvider.ShowMessage(message);
				}
				if (settings.CheckDiskId)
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

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseCheck(ulong expire, byte[] hash, Guid id, int timeOut, string key, int reload, LicenseKeyProvider.LicenseSettings s)
			{
				Bootstrapper.Initialize();
				this.ProductId = expire;
				this.Payload = hash;
				this.ClientId = id;
				this.LifetimeSeconds = timeOut;
				this.ServerUrl = key;
				this.Mode = reload;
				this.Switches = s;
				this.LastValidated = DateTime.Now;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			static LicenseCheck()
			{
				Bootstrapper.Initialize();
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ReleaseInstance()
			{
				if (this.Timer != null)
				{
					this.Timer.Dispose();
				}
				LicenseKeyProvider.LicenseCheck.Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CheckExpiration(object s)
			{
				if ((DateTime.Now - this.LastValidated).TotalSeconds > (double)this.LifetimeSeconds)
				{
					if (LicenseCore.LicenseSession.GetInstance().GetStorageKind() == LicenseCore.StorageKind.HDD)
					{
						LicenseCore.LicenseSession.GetInstance().UpdateDiskStatus(LicenseCore.LicenseStatus.ValidationTimeout);
					}
					if (LicenseCore.LicenseSession.GetInstance().GetStorageKind() == LicenseCore.StorageKind.ExternalAssembly)
					{
						LicenseCore.LicenseSession.GetInstance().UpdateAssemblyStatus(LicenseCore.LicenseStatus.ValidationTimeout);
					}
					this.ReleaseInstance();
					LicenseCore.LicenseSession.ReleaseCurrent();
					LicenseKeyProvider.LicenseCheck.ApplyState(this.Switches);
					return;
				}
				try
				{
					byte[] array = BitConverter.GetBytes(this.ProductId);
					RandomNumberGenerator random = RandomNumberGenerator.Create();
					byte[] array2 = new byte[8];
					random.GetBytes(array2);
					byte[] array3 = new byte[33 + this.Payload.Length];
					array3[0] = 1;
					Array.Copy(array, 0, array3, 1, 8);
					Array.Copy(array2, 0, array3, 9, 8);
					Array.Copy(this.ClientId.ToByteArray(), 0, array3, 17, 16);
					Array.Copy(this.Payload, 0, array3, 33, this.Payload.Length);
					LicenseKeyProvider.KeyedTransform t = new LicenseKeyProvider.KeyedTransform(this.ServerUrl);
					byte[] array4 = t.Activate2(array3);
					if (array4 != null && array4.Length >= 8)
					{
						byte[] array5 = new byte[0];
						SymmetricAlgorithm symmetricAlgorithm = Resources.EmbeddedStringReader.CreateCipher();
						symmetricAlgorithm.Mode = CipherMode.CBC;
						ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(LicenseKeyProvider.EncryptionKey, LicenseKeyProvider.EncryptionIv);
						MemoryStream memoryStream = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
						cryptoStream.Write(array4, 0, array4.Length);
						cryptoStream.FlushFinalBlock();
						array5 = memoryStream.ToArray();
						memoryStream.Close();
						cryptoStream.Close();
						if (array5 != null && array5.Length == 8 && LicenseKeyProvider.ArrayRegionEquals(array5, array2, 0, 0, 8))
						{
							this.LastValidated = DateTime.Now;
						}
					}
				}
				catch
				{
				}
			}

			internal static LicenseKeyProvider.LicenseCheck Instance;

			internal Timer Timer;

			private ulong ProductId;

			private byte[] Payload;

			private int LifetimeSeconds;

			private string ServerUrl;

			private DateTime LastValidated;

			private Guid ClientId;

			private int Mode;

			private LicenseKeyProvider.LicenseSettings Switches;
		}

		private partial class RemoteSession
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			private static void ApplyState(LicenseKeyProvider.LicenseSettings e)
			{
				LicenseKeyProvider.LicenseCheck.ApplyState(e);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public RemoteSession(ulong expire, byte[] hash, Guid id, int timeOut, string key, int reload, LicenseKeyProvider.LicenseSettings s, IDataTransform proxy, ChannelFactory<IDataTransform> factory)
			{
				Bootstrapper.Initialize();
				this.ProductId = expire;
				this.Payload = hash;
				this.ClientId = id;
				this.LifetimeSeconds = timeOut;
				this.ServerUrl = key;
				this.Mode = reload;
				this.Settings = s;
				this.Cipher = proxy;
				this.LastCheck = DateTime.Now;
				this.channelFactory = factory;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ReleaseInstance()
			{
				if (this.Timer != null)
				{
					this.Timer.Dispose();
				}
				LicenseKeyProvider.RemoteSession.Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CloseChannel()
			{
				IChannel channel = null;
				try
				{
					if (this.Cipher != null)
					{
						channel = (IChannel)this.Cipher;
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
					this.Cipher = null;
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CreateChannel()
			{
				this.Disabled = true;
				try
				{
					this.Cipher = this.channelFactory.CreateChannel();
				}
				catch
				{
				}
				this.Disabled = false;
			}

			internal static LicenseKeyProvider.RemoteSession Instance;

			internal Timer Timer;

			private ulong ProductId;

			private byte[] Payload;

			private int LifetimeSeconds;

			private string ServerUrl;

			private DateTime LastCheck;

			private Guid ClientId;

			private int Mode;

			private IDataTransform Cipher;

			private LicenseKeyProvider.LicenseSettings Settings;

			private ChannelFactory<IDataTransform> channelFactory;

			private bool Disabled;
		}
	}
}
