using App.Resources;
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
	internal partial class ComponentLicenseProvider : LicenseProvider
	{
		internal partial class LicenseSettings
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal DateTime ParseDate(string value)
			{
				string year = value.Substring(0, 4);
				string month = value.Substring(4, 2);
				string day = value.Substring(6, 2);
				DateTime date = new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day));
				return date;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool AlwaysTrue() => true;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static bool AlwaysFalse() => false;
		}


		internal class ActivationProxy
		{
			private object soapClient;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationProxy(string url)
			{
				this.soapClient = new ActivationSoapClient(url);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] Activate2(byte[] request)
			{
				return ((ActivationSoapClient)soapClient).Activate(request);
			}
		}

		[DesignerCategory("code")]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		[WebServiceBinding(Name = "ActivationServiceSoap", Namespace = "http://tempuri.org/")]
		[DebuggerStepThrough]
		internal class ActivationSoapClient : SoapHttpClientProtocol
		{
			private SendOrPostCallback activateOperationCompleted;

			public event ResultReadyHandler ActivateCompleted;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationSoapClient(string url)
			{
				this.Url = url;
			}

			[SoapDocumentMethod("http://tempuri.org/Activate", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
			[return: XmlElement(DataType = "base64Binary")]
			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] Activate([XmlElement(DataType = "base64Binary")] byte[] license)
			{
				object[] array = base.Invoke(KeyValidator.DecodeResourceString(808), new object[]
				{
					license
				});
				return (byte[])array[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public IAsyncResult BeginActivate(byte[] license, AsyncCallback callback, object asyncState)
			{
				return base.BeginInvoke(KeyValidator.DecodeResourceString(808), new object[]
				{
					license
				}, callback, asyncState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] EndActivate(IAsyncResult asyncResult)
			{
				object[] array = EndInvoke(asyncResult);
				return (byte[])array[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsync(byte[] license)
			{
				ActivateAsyncWithState(license, null);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsyncWithState(byte[] license, object userState)
			{
				if (this.activateOperationCompleted == null)
				{
					this.activateOperationCompleted = new SendOrPostCallback(this.OnActivateOperationCompleted);
				}
				base.InvokeAsync(KeyValidator.DecodeResourceString(808), new object[]
				{
					license
				}, this.activateOperationCompleted, userState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			private void OnActivateOperationCompleted(object arg)
			{
				if (this.ActivateCompleted != null)
				{
					InvokeCompletedEventArgs invokeCompletedEventArgs = (InvokeCompletedEventArgs)arg;
					this.ActivateCompleted(this, new ActivateCompletedEventArgs(invokeCompletedEventArgs.Results, invokeCompletedEventArgs.Error, invokeCompletedEventArgs.Cancelled, invokeCompletedEventArgs.UserState));
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void CancelActivate(object userState)
			{
				this.CancelAsync(userState);
			}
		}

		[DebuggerStepThrough]
		[DesignerCategory("code")]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		internal class ActivateCompletedEventArgs : AsyncCompletedEventArgs
		{
			private object[] results;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal ActivateCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState)
			{
				this.results = results;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] GetResult()
			{
				base.RaiseExceptionIfNecessary();
				return (byte[])this.results[0];
			}
		}

		private class LicenseTimerHolder
		{
			internal static Timer LicenseTimer;

			private static bool timerStarted;

			private static object syncLock;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void RunLicenseCheckOnce(object state)
			{
				lock (LicenseTimerHolder.syncLock)
				{
					if (!LicenseTimerHolder.timerStarted)
					{
						if (ComponentLicenseProvider.isDisposed)
						{
							LicenseTimerHolder.timerStarted = true;
							ComponentLicenseProvider.InitializeLicense(true);
							LicenseTimerHolder.DisposeLicenseTimer();
						}
					}
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public static void DisposeLicenseTimer()
			{
				if (LicenseTimerHolder.LicenseTimer != null)
				{
					LicenseTimerHolder.LicenseTimer.Dispose();
				}
				LicenseTimerHolder.LicenseTimer = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			static LicenseTimerHolder()
			{
				LicenseTimerHolder.timerStarted = false;
				LicenseTimerHolder.syncLock = new object();
			}
		}

		private class LicenseValidator2
		{
			internal static LicenseValidator2 Current;

			internal Timer ValidationTimer;

			private ulong productId;

			private byte[] licenseData;

			private int maxAgeSeconds;

			private string serverUrl;

			private DateTime lastValidated;

			private Guid installId;

			private int version;

			private LicenseSettings licenseHelpers;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void ApplyLicenseResult(LicenseSettings settings)
			{
				if (settings.AllowExportKeys)
				{
					string message = settings.BlogUrl;
					if (settings.AllowRemoteDesktop)
					{
						if (ComponentLicenseProvider.IsTrialMode)
						{
							TimerCallbackHandler.CallbackTimer = new Timer(new TimerCallback(new TimerCallbackHandler().OnTick), null, ComponentLicenseProvider.ErrorCode, 30000);
						}
						try
						{
							ComponentLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
						}
						catch
						{
						}
					}
					ComponentLicenseProvider.ShowMessage(message);
				}
				if (settings.AllowRemoteDesktop)
				{
					try
					{
						ComponentLicenseProvider.TerminateProcess(ComponentLicenseProvider.GetCurrentProcess(), 1);
					}
					catch
					{
					}
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseValidator2(ulong id, byte[] data, Guid install, int maxAge, string url, int versionNumber, LicenseSettings settings)
			{
				this.productId = id;
				this.licenseData = data;
				this.installId = install;
				this.maxAgeSeconds = maxAge;
				this.serverUrl = url;
				this.version = versionNumber;
				this.licenseHelpers = settings;
				this.lastValidated = DateTime.Now;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void StopTimer()
			{
				if (this.ValidationTimer != null)
				{
					this.ValidationTimer.Dispose();
				}
				LicenseValidator2.Current = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void ValidateOnTimerTick(object state)
			{
				if ((DateTime.Now - this.lastValidated).TotalSeconds > (double)this.maxAgeSeconds)
				{
					if (Locking.LicenseCore.GetInstance().GetStorageSource() == Locking.StorageSource.HDD)
					{
						Locking.LicenseCore.GetInstance().SetDiskStatus(Locking.LicenseStatus.ValidationExpired);
					}
					if (Locking.LicenseCore.GetInstance().GetStorageSource() == Locking.StorageSource.ExternalAssembly)
					{
						Locking.LicenseCore.GetInstance().SetAssemblyStatus(Locking.LicenseStatus.ValidationExpired);
					}
					this.StopTimer();
					Locking.LicenseCore.Invalidate();
					LicenseValidator2.ApplyLicenseResult(this.licenseHelpers);
					return;
				}
				try
				{
					byte[] value = BitConverter.GetBytes(this.productId);
					RandomNumberGenerator random = RandomNumberGenerator.Create();
					byte[] array = new byte[8];
					random.GetBytes(array);
					byte[] array2 = new byte[33 + this.licenseData.Length];
					array2[0] = 1;
					Array.Copy(value, 0, array2, 1, 8);
					Array.Copy(array, 0, array2, 9, 8);
					Array.Copy(this.installId.ToByteArray(), 0, array2, 17, 16);
					Array.Copy(this.licenseData, 0, array2, 33, this.licenseData.Length);
					ActivationProxy proxy = new ActivationProxy(this.serverUrl);
					byte[] array3 = proxy.Activate2(array2);
					if (array3 != null && array3.Length >= 8)
					{
						byte[] array4 = new byte[0];
						SymmetricAlgorithm symmetricAlgorithm = KeyValidator.CreateCipher();
						symmetricAlgorithm.Mode = System.Security.Cryptography.CipherMode.CBC;
						ICryptoTransform decryptor = symmetricAlgorithm.CreateDecryptor(ComponentLicenseProvider.KeyBuffer, ComponentLicenseProvider.ProductKey);
						MemoryStream memoryStream = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(memoryStream, decryptor, System.Security.Cryptography.CryptoStreamMode.Write);
						cryptoStream.Write(array3, 0, array3.Length);
						cryptoStream.FlushFinalBlock();
						array4 = memoryStream.ToArray();
						memoryStream.Close();
						cryptoStream.Close();
						if (array4 != null && array4.Length == 8 && ComponentLicenseProvider.MatchBytes(array4, array, 0, 0, 8))
						{
							this.lastValidated = DateTime.Now;
						}
					}
				}
				catch
				{
				}
			}
		}

		private partial class ActivationChannelWrapper
		{
			internal static ActivationChannelWrapper Current;

			internal Timer RenewTimer;

			private ulong productCode;

			private byte[] licenseKey;

			private int checkInterval;

			private string licenseServer;

			private DateTime createdAt;

			private Guid machineId;

			private int timeout;

			private IBytesTransform channel;

			private LicenseSettings licenseHelper;

			private ChannelFactory<IBytesTransform> channelFactory;

			private bool creatingChannel;

			[MethodImpl(MethodImplOptions.NoInlining)]
			private static void ForwardLicenseResult(LicenseSettings settings)
			{
				LicenseValidator2.ApplyLicenseResult(settings);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationChannelWrapper(ulong id, byte[] key, Guid machine, int interval, string server, int timeoutValue, LicenseSettings settings, IBytesTransform transform, ChannelFactory<IBytesTransform> factory)
			{
				this.productCode = id;
				this.licenseKey = key;
				this.machineId = machine;
				this.checkInterval = interval;
				this.licenseServer = server;
				this.timeout = timeoutValue;
				this.licenseHelper = settings;
				this.channel = transform;
				this.createdAt = DateTime.Now;
				this.channelFactory = factory;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void StopRenewTimer()
			{
				if (this.RenewTimer != null)
				{
					this.RenewTimer.Dispose();
				}
				ActivationChannelWrapper.Current = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CloseChannel()
			{
				IChannel commChannel = null;
				try
				{
					if (this.channel != null)
					{
						commChannel = (IChannel)this.channel;
						if (commChannel.State != CommunicationState.Faulted)
						{
							commChannel.Close();
						}
						else
						{
							commChannel.Abort();
						}
					}
				}
				catch (CommunicationException)
				{
					if (commChannel != null)
					{
						commChannel.Abort();
					}
				}
				catch (TimeoutException)
				{
					if (commChannel != null)
					{
						commChannel.Abort();
					}
				}
				catch (Exception)
				{
					if (commChannel != null)
					{
						commChannel.Abort();
					}
				}
				finally
				{
					this.channel = null;
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OpenChannel()
			{
				this.creatingChannel = true;
				try
				{
					this.channel = this.channelFactory.CreateChannel();
				}
				catch
				{
				}
				this.creatingChannel = false;
			}
		}
	}
}
