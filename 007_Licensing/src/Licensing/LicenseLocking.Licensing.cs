using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Threading;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using App.Resources2;
using LicenseLocking;

namespace Licensing
{
	internal partial class RuntimeLicenseProvider : LicenseProvider
	{
		internal partial class LicenseConfig
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal int ParseInt(string text)
			{
				return Convert.ToInt32(text);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal string DecodeBase64Text(string text)
			{
				if (text.Length != 0)
				{
					byte[] array = Convert.FromBase64String(text);
					return Encoding.Unicode.GetString(array, 0, array.Length).Trim();
				}
				return "";
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal DateTime ParseDate(string text)
			{
				string s = text.Substring(0, 4);
				string s2 = text.Substring(4, 2);
				string s3 = text.Substring(6, 2);
				return new DateTime(Convert.ToInt32(s), Convert.ToInt32(s2), Convert.ToInt32(s3));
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

		internal class KeyedTransform
		{
			private object activationClient;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public KeyedTransform(string url)
			{
				activationClient = new ActivationClient(url);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] ActivateBytes(byte[] data)
			{
				return ((ActivationClient)activationClient).Activate(data);
			}
		}

		[DebuggerStepThrough]
		[DesignerCategory("code")]
		[WebServiceBinding(Name = "ActivationServiceSoap", Namespace = "http://tempuri.org/")]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		internal class ActivationClient : SoapHttpClientProtocol
		{
			private SendOrPostCallback activateCompletedCallback;

			private LicenseChangedHandler activateCompletedHandler;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationClient(string url)
			{
				Url = url;
			}

			public event LicenseChangedHandler ActivateCompleted
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				add
				{
					LicenseChangedHandler handler = activateCompletedHandler;
					while (true)
					{
						LicenseChangedHandler handler2 = handler;
						LicenseChangedHandler handler3 = (LicenseChangedHandler)Delegate.Combine(handler2, value);
						handler = Interlocked.CompareExchange(ref activateCompletedHandler, handler3, handler2);
						if (object.ReferenceEquals(handler, handler2))
						{
							break;
						}
					}
				}
				[MethodImpl(MethodImplOptions.NoInlining)]
				remove
				{
					LicenseChangedHandler handler = activateCompletedHandler;
					while (true)
					{
						LicenseChangedHandler handler2 = handler;
						LicenseChangedHandler handler3 = (LicenseChangedHandler)Delegate.Remove(handler2, value);
						handler = Interlocked.CompareExchange(ref activateCompletedHandler, handler3, handler2);
						if (object.ReferenceEquals(handler, handler2))
						{
							break;
						}
					}
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			[return: XmlElement(DataType = "base64Binary")]
			[SoapDocumentMethod("http://tempuri.org/Activate", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
			public byte[] Activate([XmlElement(DataType = "base64Binary")] byte[] license)
			{
				object[] array = Invoke(EmbeddedStringLoader.LookupString(908), new object[1] { license });
				return (byte[])array[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public IAsyncResult BeginActivate(byte[] license, AsyncCallback callback, object asyncState)
			{
				return BeginInvoke(EmbeddedStringLoader.LookupString(908), new object[1] { license }, callback, asyncState);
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
				if (activateCompletedCallback == null)
				{
					activateCompletedCallback = OnActivateOperationCompleted;
				}
				InvokeAsync(EmbeddedStringLoader.LookupString(908), new object[1] { license }, activateCompletedCallback, userState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			private void OnActivateOperationCompleted(object arg)
			{
				if (activateCompletedHandler != null)
				{
					InvokeCompletedEventArgs invokeCompletedEventArgs = (InvokeCompletedEventArgs)arg;
					activateCompletedHandler(this, new ActivateCompletedEventArgs(invokeCompletedEventArgs.Results, invokeCompletedEventArgs.Error, invokeCompletedEventArgs.Cancelled, invokeCompletedEventArgs.UserState));
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void CancelActivate(object userState)
			{
				CancelAsync(userState);
			}
		}

		[GeneratedCode("wsdl", "2.0.50727.42")]
		[DesignerCategory("code")]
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

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] Result()
			{
				RaiseExceptionIfNecessary();
				return (byte[])results[0];
			}
		}

		private class RefreshScheduler
		{
			internal static Timer RefreshTimer;

			private static bool isInitialized = false;

			private static object syncRoot = new object();

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void InitializeOnce(object state)
			{
				bool lockTaken = false;
				object lockObject = null;
				try
				{
					Monitor.Enter(lockObject = syncRoot, ref lockTaken);
					if (!isInitialized && isLocked)
					{
						isInitialized = true;
						RefreshLicense(true);
						ReleaseTimer();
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
			public static void ReleaseTimer()
			{
				if (RefreshTimer != null)
				{
					RefreshTimer.Dispose();
				}
				RefreshTimer = null;
			}
		}

		private class LicenseValidator2
		{
			internal static LicenseValidator2 Instance;

			internal Timer ExpiryTimer = null;

			private ulong serialNumber;

			private byte[] licenseKey;

			private int validityDays;

			private string serverUrl;

			private DateTime lastCheck;

			private Guid productId;

			private int productVersion;

			private LicenseConfig decoder;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void ShowLicenseFailure(LicenseConfig config)
			{
				if (config.IsStandard)
				{
					string languageCode = config.LanguageCode;
					if (config.IsStudent)
					{
						if (IsLicensed)
						{
							TimerCallbackHost.ActiveTimer = new Timer(new TimerCallbackHost().OnTick, null, Status, 30000);
						}
						try
						{
							EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
						}
						catch
						{
						}
					}
					ShowMessage(languageCode);
				}
				if (!config.IsStudent)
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
			public LicenseValidator2(ulong serialNumber, byte[] licenseKey, Guid productId, int validityDays, string serverUrl, int productVersion, LicenseConfig decoder)
			{
				this.serialNumber = serialNumber;
				this.licenseKey = licenseKey;
				this.productId = productId;
				this.validityDays = validityDays;
				this.serverUrl = serverUrl;
				this.productVersion = productVersion;
				this.decoder = decoder;
				lastCheck = DateTime.Now;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeTimer()
			{
				if (ExpiryTimer != null)
				{
					ExpiryTimer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CheckExpiry(object state)
			{
				if ((DateTime.Now - lastCheck).TotalSeconds > (double)validityDays)
				{
					if (LicenseSession.GetCurrent().GetStorageKind() == StorageKind.HardDisk)
					{
						LicenseSession.GetCurrent().SaveToHardDisk(LicenseInfo.Expired);
					}
					if (LicenseSession.GetCurrent().GetStorageKind() == StorageKind.ExternalAssembly)
					{
						LicenseSession.GetCurrent().SaveToExternalAssembly(LicenseInfo.Expired);
					}
					DisposeTimer();
					LicenseSession.Invalidate();
					ShowLicenseFailure(decoder);
					return;
				}
				try
				{
					byte[] bytes = BitConverter.GetBytes(serialNumber);
					RandomNumberGenerator random = RandomNumberGenerator.Create();
					byte[] value = new byte[8];
					random.GetBytes(value);
					byte[] array = new byte[33 + licenseKey.Length];
					array[0] = 1;
					Array.Copy(bytes, 0, array, 1, 8);
					Array.Copy(value, 0, array, 9, 8);
					Array.Copy(productId.ToByteArray(), 0, array, 17, 16);
					Array.Copy(licenseKey, 0, array, 33, licenseKey.Length);
					KeyedTransform transformer = new KeyedTransform(serverUrl);
					byte[] array2 = transformer.ActivateBytes(array);
					if (array2 != null && array2.Length >= 8)
					{
						byte[] array3 = new byte[0];
						SymmetricAlgorithm symmetricAlgorithm = EmbeddedStringLoader.CreateAlgorithm();
						symmetricAlgorithm.Mode = CipherMode.CBC;
						ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(ResultBytes, KeyBytes);
						MemoryStream memoryStream = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
						cryptoStream.Write(array2, 0, array2.Length);
						cryptoStream.FlushFinalBlock();
						array3 = memoryStream.ToArray();
						memoryStream.Close();
						cryptoStream.Close();
						if (array3 != null && array3.Length == 8 && BytesMatchAt(array3, value, 0, 0, 8))
						{
							lastCheck = DateTime.Now;
						}
					}
				}
				catch
				{
				}
			}
		}

		private partial class RemoteLicenseSession
		{
			internal static RemoteLicenseSession Instance;

			internal Timer ExpiryTimer = null;

			private ulong serialNumber;

			private byte[] licenseKey;

			private int validityDays;

			private string serverUrl;

			private DateTime lastCheck;

			private Guid productId;

			private int clientVersion;

			private IBlobService licenseChannel;

			private LicenseConfig decoder;

			private ChannelFactory<IBlobService> channelFactory;

			private bool isCreatingChannel;

			[MethodImpl(MethodImplOptions.NoInlining)]
			private static void NotifyLicenseFailure(LicenseConfig config)
			{
				LicenseValidator2.ShowLicenseFailure(config);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public RemoteLicenseSession(ulong serialNumber, byte[] licenseKey, Guid productId, int validityDays, string serverUrl, int clientVersion, LicenseConfig decoder, IBlobService licenseChannel, ChannelFactory<IBlobService> channelFactory)
			{
				this.serialNumber = serialNumber;
				this.licenseKey = licenseKey;
				this.productId = productId;
				this.validityDays = validityDays;
				this.serverUrl = serverUrl;
				this.clientVersion = clientVersion;
				this.decoder = decoder;
				this.licenseChannel = licenseChannel;
				lastCheck = DateTime.Now;
				this.channelFactory = channelFactory;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeTimer()
			{
				if (ExpiryTimer != null)
				{
					ExpiryTimer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CloseChannel()
			{
				IChannel channel = null;
				try
				{
					if (licenseChannel != null)
					{
						channel = (IChannel)(object)licenseChannel;
						if (channel.State != CommunicationState.Faulted)
						{
							((ICommunicationObject)channel).Close();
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
					licenseChannel = null;
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CreateChannelSafely()
			{
				isCreatingChannel = true;
				try
				{
					licenseChannel = channelFactory.CreateChannel();
				}
				catch
				{
				}
				isCreatingChannel = false;
			}
		}
	}
}
