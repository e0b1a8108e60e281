namespace Licensing
{
	using CryptoGuard;
	using EmbeddedResources;
	using System;
	using System.CodeDom.Compiler;
	using System.ComponentModel;
	using System.Diagnostics;
	using System.IO;
	using System.Management;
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

	internal partial class HardwareLicenseProvider : LicenseProvider
	{
		internal partial class LicenseSettings
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			internal string DecodeText(string text)
			{
				if (text.Length != 0)
				{
					byte[] bytes = Convert.FromBase64String(text);
					return Encoding.Unicode.GetString(bytes, 0, bytes.Length).Trim();
				}
				return "";
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal DateTime ParseDate(string text)
			{
				string year = text.Substring(0, 4);
				string month = text.Substring(4, 2);
				string day = text.Substring(6, 2);
				return new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day));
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

		internal class PasswordDeriver
		{
			private object innerClient;

			[MethodImpl(MethodImplOptions.NoInlining)]
			public PasswordDeriver(string url)
			{
				innerClient = new ActivationSoapClient(url);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] ActivateLicense(byte[] request)
			{
				return ((ActivationSoapClient)innerClient).Activate(request);
			}
		}

		[DesignerCategory("code")]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		[DebuggerStepThrough]
		[WebServiceBinding(Name = "ActivationServiceSoap", Namespace = "http://tempuri.org/")]
		internal class ActivationSoapClient : SoapHttpClientProtocol
		{
			private SendOrPostCallback activateCompletedCallback;

			private LicenseEventHandler activateCompleted;

			public event LicenseEventHandler ActivateCompleted
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				add
				{
					LicenseEventHandler current = activateCompleted;
					LicenseEventHandler previous;
					do
					{
						previous = current;
						current = Interlocked.CompareExchange(ref activateCompleted, (LicenseEventHandler)Delegate.Combine(previous, value), previous);
					}
					while (current != previous);
				}
				[MethodImpl(MethodImplOptions.NoInlining)]
				remove
				{
					LicenseEventHandler current = activateCompleted;
					LicenseEventHandler previous;
					do
					{
						previous = current;
						current = Interlocked.CompareExchange(ref activateCompleted, (LicenseEventHandler)Delegate.Remove(previous, value), previous);
					}
					while (current != previous);
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public ActivationSoapClient(string url)
			{
				Url = url;
			}

			[SoapDocumentMethod("http://tempuri.org/Activate", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
			[MethodImpl(MethodImplOptions.NoInlining)]
			[return: XmlElement(DataType = "base64Binary")]
			public byte[] Activate([XmlElement(DataType = "base64Binary")] byte[] license)
			{
				string text = ResourceStringLoader.DecryptString(840);
				object[] array = Invoke(text, new object[1] { license });
				return (byte[])array[0];
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public IAsyncResult BeginActivate(byte[] license, AsyncCallback callback, object asyncState)
			{
				string text = ResourceStringLoader.DecryptString(840);
				return BeginInvoke(text, new object[1] { license }, callback, asyncState);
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
				ActivateAsync(license, null);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void ActivateAsync(byte[] license, object userState)
			{
				if (activateCompletedCallback == null)
				{
					activateCompletedCallback = OnActivateCompleted;
				}
				string text = ResourceStringLoader.DecryptString(840);
				InvokeAsync(text, new object[1] { license }, activateCompletedCallback, userState);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			private void OnActivateCompleted(object arg)
			{
				if (activateCompleted != null)
				{
					InvokeCompletedEventArgs invokeCompletedEventArgs = (InvokeCompletedEventArgs)arg;
					activateCompleted(this, new LicenseEventArgs(invokeCompletedEventArgs.Results, invokeCompletedEventArgs.Error, invokeCompletedEventArgs.Cancelled, invokeCompletedEventArgs.UserState));
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void CancelActivate(object userState)
			{
				CancelAsync(userState);
			}
		}

		[DesignerCategory("code")]
		[GeneratedCode("wsdl", "2.0.50727.42")]
		[DebuggerStepThrough]
		internal class LicenseEventArgs : AsyncCompletedEventArgs
		{
			private object[] resultValues;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal LicenseEventArgs(object[] results, Exception error, bool cancelled, object userState)
				: base(error, cancelled, userState)
			{
				resultValues = results;
			}

			[SpecialName]
			[MethodImpl(MethodImplOptions.NoInlining)]
			public byte[] Result()
			{
				RaiseExceptionIfNecessary();
				return (byte[])resultValues[0];
			}
		}

		private class RefreshTimerHost
		{
			internal static Timer ValidationTimer;

			private static bool isInitialized = false;

			private static object syncLock = new object();

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void EnsureInitialized(object state)
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(syncLock, ref lockTaken);
					if (!isInitialized && IsActivated)
					{
						isInitialized = true;
						RefreshLicense(true);
						DisposeTimer();
					}
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(syncLock);
					}
				}
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public static void DisposeTimer()
			{
				if (ValidationTimer != null)
				{
					ValidationTimer.Dispose();
				}
				ValidationTimer = null;
			}
		}

		private class LicenseChecker
		{
			internal static LicenseChecker Instance;

			internal Timer checkTimer;

			private ulong licenseId;

			private byte[] licenseKey;

			private int graceSeconds;

			private string serverUrl;

			private DateTime lastCheck;

			private Guid installationId;

			private int productCode;

			private LicenseSettings licenseInfo;

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal static void ApplyLicenseState(LicenseSettings settings)
			{
				if (settings.SettingFlag54)
				{
					string text = settings.SettingText64;
					if (settings.SettingFlag43)
					{
						if (IsValid)
						{
							ClockWatchdog.exitTimer = new Timer(new ClockWatchdog().OnExitTimer, null, ValidationStatus, 30000);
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
				if (!settings.SettingFlag43)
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
			public LicenseChecker(ulong id, byte[] key, Guid installation, int grace, string url, int product, LicenseSettings settings)
			{
				licenseId = id;
				licenseKey = key;
				installationId = installation;
				graceSeconds = grace;
				serverUrl = url;
				productCode = product;
				licenseInfo = settings;
				lastCheck = DateTime.Now;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void StopTimer()
			{
				if (checkTimer != null)
				{
					checkTimer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void OnTimerTick(object state)
			{
				if ((DateTime.Now - lastCheck).TotalSeconds > (double)graceSeconds)
				{
					if (LicenseRuntime.Current().GetAssemblySource() == AssemblySource.HDD)
					{
						LicenseRuntime.Current().SetStatus(LicenseStatus.Expired);
					}
					if (LicenseRuntime.Current().GetAssemblySource() == AssemblySource.ExternalAssembly)
					{
						LicenseRuntime.Current().SetExternalStatus(LicenseStatus.Expired);
					}
					StopTimer();
					LicenseRuntime.ReleaseLicense();
					ApplyLicenseState(licenseInfo);
					return;
				}
				try
				{
					byte[] idBytes = BitConverter.GetBytes(licenseId);
					RandomNumberGenerator random = RandomNumberGenerator.Create();
					byte[] nonce = new byte[8];
					random.GetBytes(nonce);
					byte[] request = new byte[33 + licenseKey.Length];
					request[0] = 1;
					Array.Copy(idBytes, 0, request, 1, 8);
					Array.Copy(nonce, 0, request, 9, 8);
					Array.Copy(installationId.ToByteArray(), 0, request, 17, 16);
					Array.Copy(licenseKey, 0, request, 33, licenseKey.Length);
					PasswordDeriver deriver = new PasswordDeriver(serverUrl);
					byte[] response = deriver.ActivateLicense(request);
					if (response != null && response.Length >= 8)
					{
						byte[] decrypted = new byte[0];
						SymmetricAlgorithm symmetricAlgorithm = ResourceStringLoader.CreateSymmetricAlgorithm();
						symmetricAlgorithm.Mode = CipherMode.CBC;
						ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(CipherKey, CipherIv);
						MemoryStream memoryStream = new MemoryStream();
						CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write);
						cryptoStream.Write(response, 0, response.Length);
						cryptoStream.FlushFinalBlock();
						decrypted = memoryStream.ToArray();
						memoryStream.Close();
						cryptoStream.Close();
						if (decrypted != null && decrypted.Length == 8 && ArraySegmentsEqual(decrypted, nonce, 0, 0, 8))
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

		private partial class LicenseValidator2
		{
			internal static LicenseValidator2 Instance;

			internal Timer serviceTimer;

			private ulong licenseId;

			private byte[] licenseKey;

			private int graceSeconds;

			private string serverUrl;

			private DateTime lastCheck;

			private Guid installationId;

			private int productCode;

			private IBlobTransform channel;

			private LicenseSettings config;

			private ChannelFactory<IBlobTransform> channelFactory;

			private bool isCreatingChannel;

			[MethodImpl(MethodImplOptions.NoInlining)]
			private static void ForwardLicenseState(LicenseSettings settings)
			{
				LicenseChecker.ApplyLicenseState(settings);
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public LicenseValidator2(ulong id, byte[] key, Guid installation, int grace, string url, int product, LicenseSettings settings, IBlobTransform transform, ChannelFactory<IBlobTransform> factory)
			{
				licenseId = id;
				licenseKey = key;
				installationId = installation;
				graceSeconds = grace;
				serverUrl = url;
				productCode = product;
				config = settings;
				channel = transform;
				lastCheck = DateTime.Now;
				channelFactory = factory;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			public void DisposeServiceTimer()
			{
				if (serviceTimer != null)
				{
					serviceTimer.Dispose();
				}
				Instance = null;
			}

			[MethodImpl(MethodImplOptions.NoInlining)]
			internal void CloseChannel()
			{
				IChannel commChannel = null;
				try
				{
					if (channel != null)
					{
						commChannel = (IChannel)(object)channel;
						if (commChannel.State != CommunicationState.Faulted)
						{
							((ICommunicationObject)commChannel).Close();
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
