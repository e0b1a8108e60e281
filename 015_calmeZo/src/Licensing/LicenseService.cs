/*
 * Holds the process-wide license state and drives license activation and the notifications that
 * follow it. GetInstance and both ActivateLicense overloads call LicenseGuard.mw while holding
 * LicenseGuard.SyncRoot, then run VerifyLicenseState. On its first run, VerifyLicenseState raises
 * LicenseLoaded and invokes marked methods; on every run it raises LicenseExpired or starts a
 * retry timer. When an event has no subscriber yet, a two-second timer keeps retrying until one is
 * attached, then the timer is stopped and dropped. SaveLicense stores raw license bytes in the
 * license context and in files whose paths come from a hash.
 */
using System;
using System.Threading;
using App.Resources2;
using Licensing2;

namespace Licensing {
	internal class LicenseService {

		/// <summary>
		/// Created once in the static constructor and returned by GetInstance; nothing in this
		/// class assigns a different object.
		/// </summary>
		private static LicenseInfo licenseInfo;
		/// <summary>
		/// If this or IsSuspended is true, GetInstance skips the guard call and verification and
		/// just returns the existing object.
		/// </summary>
		internal static bool IsBlocked;
		internal static bool IsSuspended;
		/// <summary>
		/// Null means no retry is pending; non-null while waiting for a LicenseExpired subscriber.
		/// </summary>
		internal static Timer ExpiryTimer;
		internal static Timer RevocationTimer;
		/// <summary>
		/// Set before LicenseLoaded is raised, so a handler that calls back into VerifyLicenseState
		/// skips the one-time block.
		/// </summary>
		internal static bool IsLoaded;

		internal delegate void LicenseEventHandler();
		internal static event LicenseEventHandler LicenseExpired;
		internal static event LicenseEventHandler LicenseLoaded;

		public delegate void RevocationHandler();
		public static event RevocationHandler LicenseRevoked;

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		internal static void ScheduleRevocationCheck() {
			// With a subscriber, any pending timer is disabled (Change(-1, -1)) and the event
			// fires at once. Without one, a timer first fires after 2000 ms and then every 2000
			// ms; an existing timer is left alone, so repeated calls never stack timers.
			lock(LicenseGuard.SyncRoot) {
				if(LicenseRevoked != null) {
					if(RevocationTimer != null) {
						RevocationTimer.Change(-1, -1);
						RevocationTimer = null;
					}
					LicenseRevoked();
				} else if(RevocationTimer == null) {
					RevocationTimer = new System.Threading.Timer(OnRevocationTimer, null, 2000, 2000);
				}
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		internal static void OnRevocationTimer(object state) {
			lock(LicenseGuard.SyncRoot) {
				if(LicenseRevoked != null) {
					// Checking the timer under the lock means a tick that races with a direct
					// raise fires nothing, because that path has already nulled the timer.
					if(RevocationTimer != null) {
						RevocationTimer.Change(-1, -1);
						RevocationTimer = null;

						LicenseRevoked();
					}
				}
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		internal static void VerifyLicenseState() {
			// Returns without touching any state when CheckPublicKeyToken(132) is true.
			if(EmbeddedResourceDecryptor.CheckPublicKeyToken(132)) return;

			if(!IsLoaded) {
				IsLoaded = true;
				if(LicenseLoaded != null) LicenseLoaded();

				var attributeName = EmbeddedResourceDecryptor.GetString(1140);
				var featureName = EmbeddedResourceDecryptor.GetString(1144);

				// Scans every type for an attribute whose type full name equals attributeName and
				// whose Feature equals featureName. In each matching type, every public method
				// with the same attribute is invoked with no target and no arguments. Any
				// exception ends the whole scan silently, and IsLoaded stays true.
				try {
					var types = typeof(LicenseService).Assembly.GetTypes();
					foreach(var type in types) {
						var typeAttributes = type.GetCustomAttributes(false);
						var isMarked = false;
						for(var i = 0; i < typeAttributes.Length; i++) {
							if(typeAttributes[i].GetType().FullName == attributeName && ((System.Reflection.ObfuscationAttribute)typeAttributes[i]).Feature == featureName) {
								isMarked = true;
								break;
							}
						}
						if(isMarked) {
							var methods = type.GetMethods();
							for(var i = 0; i < methods.Length; i++) {
								var method = methods[i];

								var methodAttributes = method.GetCustomAttributes(false);
								for(var k = 0; k < methodAttributes.Length; k++) {
									if(methodAttributes[k].GetType().FullName == attributeName && ((System.Reflection.ObfuscationAttribute)methodAttributes[k]).Feature == featureName) {
										method.Invoke(null, new object[] { });
									}
								}
							}
						}
					}
				} catch {

				}
			}

			// Same raise-or-retry pattern as ScheduleRevocationCheck, applied to LicenseExpired
			// and ExpiryTimer.
			lock(LicenseGuard.SyncRoot) {
				if(LicenseExpired != null) {
					if(ExpiryTimer != null) {
						ExpiryTimer.Change(-1, -1);
						ExpiryTimer = null;
					}
					LicenseExpired();
				} else if(ExpiryTimer == null) {
					ExpiryTimer = new System.Threading.Timer(OnExpiryTimer, null, 2000, 2000);
				}
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		internal static void OnExpiryTimer(object state) {
			lock(LicenseGuard.SyncRoot) {
				if(LicenseExpired != null) {
					if(ExpiryTimer != null) {
						ExpiryTimer.Change(-1, -1);
						ExpiryTimer = null;

						LicenseExpired();
					}
				}
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		[System.Runtime.CompilerServices.SpecialName]
		public static LicenseInfo GetInstance() {
			// The guard call and verification both run inside the shared lock, so they are
			// serialized with the timer callbacks and ActivateLicense.
			lock(LicenseGuard.SyncRoot) if(!(IsBlocked || IsSuspended)) {
				new LicenseGuard().mw(System.ComponentModel.LicenseManager.CurrentContext, typeof(LicenseInfo), null, true, false, false, false, CkGlobalResources.MKHCNEGNGGICKKFDLDHPKMOIIKLOELBHEEMF.OAKGJGEJPCFIOMEKJCBIHLIALMGLGMFOETP, CkGlobalResources.MKHCNEGNGGICKKFDLDHPKMOIIKLOELBHEEMF.NMOFEGBHPBDOJLBNNHCKGCBLOFEFPAMM, null, false, false, false);

				VerifyLicenseState();
			}

			// Returns the same instance whether or not the block above ran.
			return LicenseService.licenseInfo;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void SaveLicense(string fileName) {
			// Passes the path along, so the two-line record file is written as well.
			SaveLicense(LicenseGuard.ReadFileBytes(fileName), fileName);
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void SaveLicense(byte[] data) {
			SaveLicense(data, null);
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void SaveLicense(byte[] data, string sourceFileName) {
			if(EmbeddedResourceDecryptor.CheckPublicKeyToken(136)) return;

			try {
				// Stores the data as a Base64 saved key; a failure here is ignored, and the file
				// writes below still run.
				var m = System.ComponentModel.LicenseManager.CurrentContext;
				if(m != null) {
					m.SetSavedLicenseKey(typeof(AHBGKDGHJEMHLMAECBGJCDCBCBDMHPOLMDJA), System.Convert.ToBase64String(data));
				}
			} catch {

			}

			// The hash string is the only input used to build all three file paths below.
			var dt = LicenseGuard.ComputeHexHash(EmbeddedResourceDecryptor.GetString(348));

			try {
				var fileName = LicenseGuard.FormatLicenseError(dt);
				LicenseGuard.WriteFileBytes(fileName, data);

				// The record's first line is the source path and its second is the Base64 of
				// hd(data).
				if(sourceFileName != null) {
					var domainFileName = LicenseGuard.FormatLicenseWarning(dt);
					var path = domainFileName;
					System.IO.File.WriteAllLines(path, new string[] {
						 sourceFileName,
						System.Convert.ToBase64String(EmbeddedResourceDecryptor.hd(data))
					});
				}
			} catch(System.Exception) {
				// Runs if either write above throws. It writes only the raw bytes to the temp
				// path, and its own failure is ignored.
				try {
					var path = LicenseGuard.GetTempLicensePath(dt);
					LicenseGuard.WriteFileBytes(path, data);
				} catch {

				}
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static byte[] GetLicenseData() {
			// Returns LicenseGuard.CachedBytes, not the bytes passed to SaveLicense.
			return LicenseGuard.CachedBytes;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void ActivateLicense(string key) {
			lock(LicenseGuard.SyncRoot) {
				// Passes the key and a null byte array; the byte[] overload passes these the other
				// way round.
				new LicenseGuard().mw(System.ComponentModel.LicenseManager.CurrentContext, typeof(MJJLPCMNPFGDOJPGNEOHLONGHKJLPCPMMLLM), null, true, true, false, false, CkGlobalResources.MKHCNEGNGGICKKFDLDHPKMOIIKLOELBHEEMF.OAKGJGEJPCFIOMEKJCBIHLIALMGLGMFOETP, key, null, false, false, false);

				VerifyLicenseState();
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void ActivateLicense(byte[] data) {
			lock(LicenseGuard.SyncRoot) {
				new LicenseGuard().mw(System.ComponentModel.LicenseManager.CurrentContext, typeof(MJJLPCMNPFGDOJPGNEOHLONGHKJLPCPMMLLM), null, true, true, false, false, CkGlobalResources.MKHCNEGNGGICKKFDLDHPKMOIIKLOELBHEEMF.OAKGJGEJPCFIOMEKJCBIHLIALMGLGMFOETP, null, data, false, false, false);

				VerifyLicenseState();
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		static LicenseService() {
			// All flags start false and both timers start null, so the first VerifyLicenseState
			// call runs the one-time block.
			licenseInfo = new LicenseInfo();
			IsBlocked = false;
			IsSuspended = false;
			ExpiryTimer = null;
			RevocationTimer = null;
			IsLoaded = false;
		}
	}
}
