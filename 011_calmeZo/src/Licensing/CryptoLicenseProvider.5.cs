using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Threading;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using App.Crypto;

namespace Licensing
{
	internal partial class CryptoLicenseProvider : LicenseProvider
	{
		internal partial class LicenseSettings
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal int ParseInt32(string value)
			{
				return Convert.ToInt32(value);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal string DecodeUnicodeBase64(string value)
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
				return new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day));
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

		internal class BlobTransformer
		{
			private object innerClient;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public BlobTransformer(string url)
			{
				innerClient = new ActivationService(url);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] ActivateBytes(byte[] data)
			{
				return ((ActivationService)innerClient).Activate(data);
			}
		}

		[GeneratedCode("wsdl", "2.0.50727.42")]
		[DebuggerStepThrough]
		[WebServiceBinding(Name = "ActivationServiceSoap", Namespace = "http://tempuri.org/")]
		[DesignerCategory("code")]
		internal class ActivationService : SoapHttpClientProtocol
		{
			private SendOrPostCallback activateCompletedDelegate;

			public event ActivateCompletedEventHandler ActivateCompleted;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationService(string url)
			{
				base.Url = url;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			[SoapDocumentMethod("http://tempuri.org/Activate", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
			[return: XmlElement(DataType = "base64Binary")]
			public byte[] Activate([XmlElement(DataType = "base64Binary")] byte[] license)
			{
				string op = ResourceKeyLoader.GetString(1024);
				object[] results = base.Invoke(op, new object[1] { license });
				return (byte[])results[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public IAsyncResult BeginActivate(byte[] license, AsyncCallback callback, object asyncState)
			{
				string op = ResourceKeyLoader.GetString(1024);
				return BeginInvoke(op, new object[1] { license }, callback, asyncState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] EndActivate(IAsyncResult asyncResult)
			{
				object[] results = EndInvoke(asyncResult);
				return (byte[])results[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsync(byte[] license)
			{
				ActivateAsyncWithState(license, null);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsyncWithState(byte[] license, object userState)
			{
				if (this.activateCompletedDelegate == null)
				{
					this.activateCompletedDelegate = new SendOrPostCallback(OnActivateCompleted);
				}
				string op = ResourceKeyLoader.GetString(1024);
				InvokeAsync(op, new object[1] { license }, this.activateCompletedDelegate, userState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			private void OnActivateCompleted(object arg)
			{
				if (this.ActivateCompleted != null)
				{
					InvokeCompletedEventArgs invokeArgs = (InvokeCompletedEventArgs)arg;
					this.ActivateCompleted(this, new ActivateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void CancelActivation(object userState)
			{
				base.CancelAsync(userState);
			}
		}

		[DesignerCategory("code")]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		[DebuggerStepThrough]
		internal class ActivateCompletedEventArgs : AsyncCompletedEventArgs
		{
			private object[] results;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal ActivateCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
				: base(exception, cancelled, userState)
			{
				this.results = results;
			}

			public byte[] Result
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				get
				{
					RaiseExceptionIfNecessary();
					return (byte[])results[0];
				}
			}
		}

		private class LicenseTimerGuard
		{
			internal static Timer LicenseTimer;

			private static bool timerStarted;

			private static object syncLock = new object();

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void StartTimerOnce(object state)
			{
				lock (syncLock)
				{
					if (!timerStarted && exitHandlerRemoved)
					{
						timerStarted = true;
						RefreshLicenseState(true);
						ResetTimer();
					}
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public static void ResetTimer()
			{
				if (LicenseTimer != null)
				{
					LicenseTimer.Dispose();
				}
				LicenseTimer = null;
			}
		}

		private class LicenseValidator
		{
			internal static LicenseValidator Current;

			internal Timer timer;

			private ulong licenseId;

			private byte[] payload;

			private int maxAgeSeconds;

			private string serviceUrl;

			private DateTime lastValidated;

			private Guid productId;

			private int productVersion;

			private LicenseSettings parser;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void HandleFailure(LicenseSettings settings)
			{
				if (settings.AllowAutomation)
				{
					string text = settings.ActivationUrl;
					if (settings.AllowModify)
					{
						if (heartbeatEnabled)
						{
							ExpiryReminder.ReminderTimer = new Timer(new TimerCallback(new ExpiryReminder().OnReminderTick), null, initialDelay, 30000);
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
				if (!settings.AllowModify)
				{
					return;
				}
				try
				{
					TerminateProcess(GetCurrentProcess(), 1);
				}
				catch
				{
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseValidator(ulong v, byte[] enc, Guid guid, int checkInterval, string url, int rnd, LicenseSettings settings)
			{
				licenseId = v;
				payload = enc;
				productId = guid;
				maxAgeSeconds = checkInterval;
				serviceUrl = url;
				productVersion = rnd;
				parser = settings;
				lastValidated = DateTime.Now;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeTimer()
			{
				if (timer != null)
				{
					timer.Dispose();
				}
				Current = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CheckExpiry(object state)
			{
				if ((DateTime.Now - lastValidated).TotalSeconds > maxAgeSeconds)
				{
					if (HostContext.ServiceHost.GetCurrent().GetAssemblyOrigin() == HostContext.AssemblyOrigin.HDD)
					{
						HostContext.ServiceHost.GetCurrent().NotifyLocalHost(HostContext.MessageKind.LicenseExpired);
					}
					if (HostContext.ServiceHost.GetCurrent().GetAssemblyOrigin() == HostContext.AssemblyOrigin.ExternalAssembly)
					{
						HostContext.ServiceHost.GetCurrent().NotifyExternalHost(HostContext.MessageKind.LicenseExpired);
					}
					DisposeTimer();
					HostContext.ServiceHost.Shutdown();
					HandleFailure(parser);
					return;
				}
				try
				{
					byte[] idBytes = BitConverter.GetBytes(licenseId);
					byte[] nonce = new byte[8];
					using (RandomNumberGenerator rng = RandomNumberGenerator.Create())
					{
						rng.GetBytes(nonce);
					}
					byte[] request = new byte[33 + payload.Length];
					request[0] = 1;
					Array.Copy(idBytes, 0, request, 1, 8);
					Array.Copy(nonce, 0, request, 9, 8);
					Array.Copy(productId.ToByteArray(), 0, request, 17, 16);
					Array.Copy(payload, 0, request, 33, payload.Length);
					BlobTransformer transformer = new BlobTransformer(serviceUrl);
					byte[] response = transformer.ActivateBytes(request);
					if (response == null || response.Length < 8)
					{
						return;
					}
					byte[] decrypted = new byte[0];
					SymmetricAlgorithm symmetricAlgorithm = ResourceKeyLoader.CreateCipher();
					symmetricAlgorithm.Mode = CipherMode.CBC;
					ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(CipherKey, CipherIv);
					MemoryStream memoryStream = new MemoryStream();
					CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
					cryptoStream.Write(response, 0, response.Length);
					cryptoStream.FlushFinalBlock();
					decrypted = memoryStream.ToArray();
					memoryStream.Close();
					cryptoStream.Close();
					if (decrypted != null && decrypted.Length == 8 && ArraySegmentEquals(decrypted, nonce, 0, 0, 8))
					{
						lastValidated = DateTime.Now;
					}
				}
				catch
				{
				}
			}
		}

		private partial class ChannelLicenseChecker
		{
			internal static ChannelLicenseChecker Instance;

			internal Timer timer;

			private ulong licenseId;

			private byte[] payload;

			private int validDays;

			private string serviceUrl;

			private DateTime lastCheckTime;

			private Guid installId;

			private int productVersion;

			private IByteTransformService channel;

			private LicenseSettings info;

			private ChannelFactory<IByteTransformService> channelFactory;

			private bool isCreatingChannel;

			[MethodImpl(MethodImplOptions.NoInlining)]
			private static void ForwardHandleFailure(LicenseSettings settings)
			{
				LicenseValidator.HandleFailure(settings);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ChannelLicenseChecker(ulong v, byte[] enc, Guid guid, int checkInterval, string url, int rnd, LicenseSettings settings, IByteTransformService channel, ChannelFactory<IByteTransformService> factory)
			{
				licenseId = v;
				payload = enc;
				installId = guid;
				validDays = checkInterval;
				serviceUrl = url;
				productVersion = rnd;
				info = settings;
				this.channel = channel;
				lastCheckTime = DateTime.Now;
				channelFactory = factory;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ReleaseTimer()
			{
				if (timer != null)
				{
					timer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CloseChannel()
			{
				IChannel openChannel = null;
				try
				{
					if (channel != null)
					{
						openChannel = (IChannel)channel;
						if (openChannel.State != CommunicationState.Faulted)
						{
							((ICommunicationObject)openChannel).Close();
						}
						else
						{
							openChannel.Abort();
						}
					}
				}
				catch (CommunicationException)
				{
					openChannel?.Abort();
				}
				catch (TimeoutException)
				{
					openChannel?.Abort();
				}
				catch (Exception)
				{
					openChannel?.Abort();
				}
				finally
				{
					channel = null;
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CreateChannel()
			{
				isCreatingChannel = true;
				try
				{
					channel = channelFactory.CreateChannel();
				}
				catch
				{
				}
				isCreatingChannel = false;
			}
		}
	}
}
