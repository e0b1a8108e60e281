using System;
using System.IO;
using System.Reflection;
using System.Threading;
using App.Licensing;
using App.Security;
using f;

namespace Licensing
{
	internal partial class LicenseGuard
	{
		internal delegate void LicenseChangedHandler();

		public delegate void ExpiredHandler();

		private static LicenseState state;

		internal static bool IsExpired;

		internal static bool IsDisabled;

		internal static System.Threading.Timer ValidationTimer;

		internal static System.Threading.Timer ReportTimer;

		internal static bool IsInitialized;

		internal static event LicenseGuard.LicenseChangedHandler LicenseChanged;

		internal static event LicenseGuard.LicenseChangedHandler Refreshed;

		public static event LicenseGuard.ExpiredHandler Expired;

		static LicenseGuard()
		{
			LicenseGuard.state = new LicenseState();
			LicenseGuard.IsExpired = false;
			LicenseGuard.IsDisabled = false;
			LicenseGuard.ValidationTimer = null;
			LicenseGuard.ReportTimer = null;
			LicenseGuard.IsInitialized = false;
		}

		internal static void HandleExpiry()
		{
			object obj = HardwareLicenseProvider.SyncRoot;
			bool flag = false;
			try
			{
				Monitor.Enter(obj, ref flag);
				// This is the same deferral pattern as in VerifyIntegrity, applied to Expired.
				// With a subscriber, any pending timer is stopped and cleared before the event is
				// raised, so the notice fires only once.
				if (LicenseGuard.Expired != null)
				{
					if (LicenseGuard.ReportTimer != null)
					{
						LicenseGuard.ReportTimer.Change(-1, -1);
						LicenseGuard.ReportTimer = null;
					}
					LicenseGuard.Expired();
				}
				else if (LicenseGuard.ReportTimer == null)
				{
					LicenseGuard.ReportTimer = new System.Threading.Timer(new System.Threading.TimerCallback(LicenseGuard.OnReportTick), null, 2000, 2000);
				}
			}
			finally
			{
				if (flag)
				{
					Monitor.Exit(obj);
				}
			}
		}

		internal static void OnReportTick(object e)
		{
			object obj = HardwareLicenseProvider.SyncRoot;
			bool flag = false;
			try
			{
				Monitor.Enter(obj, ref flag);
				// Checking that ReportTimer is still set stops a late tick from raising Expired
				// twice.
				if (LicenseGuard.Expired != null && LicenseGuard.ReportTimer != null)
				{
					LicenseGuard.ReportTimer.Change(-1, -1);
					LicenseGuard.ReportTimer = null;
					LicenseGuard.Expired();
				}
			}
			finally
			{
				if (flag)
				{
					Monitor.Exit(obj);
				}
			}
		}

		internal static void VerifyIntegrity()
		{
			if (PayloadDecryptor.DecryptPayload(176))
			{
				return;
			}
			// The setup routines run only on the first pass, because IsInitialized is set before
			// they are invoked. If one of them throws, the empty catch ends the scan, and any
			// remaining marked methods never run.
			if (!LicenseGuard.IsInitialized)
			{
				LicenseGuard.IsInitialized = true;
				if (LicenseGuard.Refreshed != null)
				{
					LicenseGuard.Refreshed();
				}
				string attributeName = PayloadDecryptor.LookupString(1308);
				string feature = PayloadDecryptor.LookupString(1312);
				try
				{
					Type[] types = typeof(LicenseGuard).Assembly.GetTypes();
					foreach (Type type in types)
					{
						object[] customAttributes = type.GetCustomAttributes(false);
						bool flag = false;
						for (int j = 0; j < customAttributes.Length; j++)
						{
							// A type or method qualifies only when it has an attribute whose full
							// type name and Feature both match the looked-up strings.
							if (customAttributes[j].GetType().FullName == attributeName && ((ObfuscationAttribute)customAttributes[j]).Feature == feature)
							{
								flag = true;
								break;
							}
						}
						if (flag)
						{
							MethodInfo[] methods = type.GetMethods();
							foreach (MethodInfo methodInfo in methods)
							{
								object[] customAttributes2 = methodInfo.GetCustomAttributes(false);
								for (int k = 0; k < customAttributes2.Length; k++)
								{
									if (customAttributes2[k].GetType().FullName == attributeName && ((ObfuscationAttribute)customAttributes2[k]).Feature == feature)
									{
										// These are invoked as static methods with no arguments.
										// An instance or parameterised method throws here and
										// stops the scan.
										methodInfo.Invoke(null, new object[0]);
									}
								}
							}
						}
					}
				}
				catch
				{
				}
			}
			// When nobody has subscribed to LicenseChanged yet, a 2-second timer retries until a
			// subscriber appears. The notice therefore is not lost if it fires before the UI
			// attaches its handler.
			object obj3 = HardwareLicenseProvider.SyncRoot;
			bool flag3 = false;
			try
			{
				Monitor.Enter(obj3, ref flag3);
				if (LicenseGuard.LicenseChanged != null)
				{
					if (LicenseGuard.ValidationTimer != null)
					{
						LicenseGuard.ValidationTimer.Change(-1, -1);
						LicenseGuard.ValidationTimer = null;
					}
					LicenseGuard.LicenseChanged();
				}
				else if (LicenseGuard.ValidationTimer == null)
				{
					LicenseGuard.ValidationTimer = new System.Threading.Timer(new System.Threading.TimerCallback(LicenseGuard.OnValidationTick), null, 2000, 2000);
				}
			}
			finally
			{
				if (flag3)
				{
					Monitor.Exit(obj3);
				}
			}
		}

		internal static void OnValidationTick(object e)
		{
			object obj = HardwareLicenseProvider.SyncRoot;
			bool flag = false;
			try
			{
				Monitor.Enter(obj, ref flag);
				// Both checks are needed. The timer may still fire once after being cleared by
				// another path, and the null check on ValidationTimer stops a second
				// LicenseChanged from that late tick.
				if (LicenseGuard.LicenseChanged != null && LicenseGuard.ValidationTimer != null)
				{
					LicenseGuard.ValidationTimer.Change(-1, -1);
					LicenseGuard.ValidationTimer = null;
					LicenseGuard.LicenseChanged();
				}
			}
			finally
			{
				if (flag)
				{
					Monitor.Exit(obj);
				}
			}
		}

		public static LicenseState GetState()
		{
			object obj = HardwareLicenseProvider.SyncRoot;
			bool flag = false;
			LicenseState currentState;
			try
			{
				Monitor.Enter(obj, ref flag);
				// Once the licence is expired or disabled, the provider check and integrity pass
				// are skipped, and the last stored state is returned unchanged.
				if (!LicenseGuard.IsExpired && !LicenseGuard.IsDisabled)
				{
					new HardwareLicenseProvider().qd(System.ComponentModel.LicenseManager.CurrentContext, Type.GetTypeFromHandle(TypeHandleResolver.e53w34m968awCm9P85taUZe(33554517)), null, true, false, false, false, "", "", null, false, false, false);
					LicenseGuard.VerifyIntegrity();
				}
				// The state is read inside the lock, so callers never see it mid-update.
				currentState = LicenseGuard.state;
			}
			finally
			{
				if (flag)
				{
					Monitor.Exit(obj);
				}
			}
			return currentState;
		}

		/// <summary>
		/// The argument is the path of a key file. Its bytes are read and the path is passed on as
		/// the login.
		/// </summary>
		public static void Activate(string name)
		{
			LicenseGuard.Activate(HardwareLicenseProvider.ReadAllBytes(name), name);
		}

		public static void Activate(byte[] key)
		{
			LicenseGuard.Activate(key, null);
		}

		public static void Activate(byte[] key, string login)
		{
			// Activation is skipped entirely when this check returns true. Nothing is saved or
			// written.
			if (PayloadDecryptor.DecryptPayload(180))
			{
				return;
			}
			// Failure to store the key in the licence context is ignored, so the file writes below
			// still run.
			try
			{
				System.ComponentModel.LicenseContext currentContext = System.ComponentModel.LicenseManager.CurrentContext;
				if (currentContext != null)
				{
					currentContext.SetSavedLicenseKey(Type.GetTypeFromHandle(TypeHandleResolver.e53w34m968awCm9P85taUZe(33554475)), Convert.ToBase64String(key));
				}
			}
			catch
			{
			}
			string directory = HardwareLicenseProvider.EncodeHexHash(PayloadDecryptor.LookupString(484));
			try
			{
				string filename = HardwareLicenseProvider.BuildLicenseErrorMessage(directory);
				// The key file is written before the login file, so a failed login write leaves
				// the key in place, but the temp copy is still attempted.
				HardwareLicenseProvider.WriteAllBytes(filename, key);
				// The login file is written only when a login is given, such as a file name passed
				// through Activate(string), and never for a raw key.
				if (login != null)
				{
					string path = HardwareLicenseProvider.BuildLicenseWarningMessage(directory);
					File.WriteAllLines(path, new string[]
					{
						login,
						Convert.ToBase64String(PayloadDecryptor.kl(key))
					});
				}
			}
			catch (Exception)
			{
				// If the primary write fails, this fallback path is tried once, and failure here
				// is ignored silently.
				try
				{
					string path2 = HardwareLicenseProvider.BuildTempFileMessage(directory);
					HardwareLicenseProvider.WriteAllBytes(path2, key);
				}
				catch
				{
				}
			}
		}

		public static byte[] GetLicenseData()
		{
			return HardwareLicenseProvider.resultBuffer;
		}

		public static void SaveLicense(string code)
		{
			object obj = HardwareLicenseProvider.SyncRoot;
			bool flag = false;
			try
			{
				Monitor.Enter(obj, ref flag);
				// The code goes in as a string with a null byte array. The byte[] overload below
				// passes an empty string and the keys instead.
				new HardwareLicenseProvider().qd(System.ComponentModel.LicenseManager.CurrentContext, Type.GetTypeFromHandle(TypeHandleResolver.e53w34m968awCm9P85taUZe(33554520)), null, true, true, false, false, "", code, null, false, false, false);
				LicenseGuard.VerifyIntegrity();
			}
			finally
			{
				if (flag)
				{
					Monitor.Exit(obj);
				}
			}
		}

		public static void SaveLicense(byte[] keys)
		{
			object obj = HardwareLicenseProvider.SyncRoot;
			bool flag = false;
			try
			{
				Monitor.Enter(obj, ref flag);
				new HardwareLicenseProvider().qd(System.ComponentModel.LicenseManager.CurrentContext, Type.GetTypeFromHandle(TypeHandleResolver.e53w34m968awCm9P85taUZe(33554520)), null, true, true, false, false, "", "", keys, false, false, false);
				LicenseGuard.VerifyIntegrity();
			}
			finally
			{
				if (flag)
				{
					Monitor.Exit(obj);
				}
			}
		}
	}
}
