/*
 * Decides, when a component asks for a license, whether to run the license check now or on a
 * background worker, then reports completion to LicenseCore. GetLicense, EnsureInitialized and the
 * worker handlers all funnel into CheckLicense while holding SyncRoot, so only one check runs at a
 * time. Static flags guard against re-entry and repeated initialization. Helper methods build
 * license file paths from the assembly's directory, hash strings to hex, and supply a seeded
 * pseudo-random sequence kept in instance fields.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using App.Resources;
using Locking;

namespace Licensing
{
	[DesignTimeVisible(false)]
	internal partial class ComponentLicenseProvider : LicenseProvider
	{
		private const int ExpectedHash = 1718264361;
		private const double NormalizeScale = 4.656612873077393E-10;
		private const double NormalizeScaleSmall = 2.3283064365386963E-10;
		private const uint SeedSecond = 842502087u;
		private const uint SeedThird = 3579807591u;
		private const uint SeedFourth = 273326509u;
		private const uint BitMask30 = 1073741824u;
		private const uint BitMask31 = 2147483648u;
		private const uint BitOne = 1u;
		private const uint BitTwo = 2u;
		private const uint StateReady = 1u;
		private const uint StateBusy = 2u;
		private const uint StateDone = 3u;
		private const uint StateFailed = 4u;
		/// <summary>
		/// Lock taken around every CheckLicense call made from OnDoWork, OnWorkCompleted and
		/// EnsureInitialized, and around the completion notice, so these never overlap.
		/// </summary>
		internal static object SyncRoot;
		internal static object LicenseLock;
		private static SortedList licenseCache;
		private static SortedList keyCache;
		/// <summary>
		/// Re-entry guard for GetLicense: while set, further requests get an empty ProviderLicense
		/// at once instead of starting another check.
		/// </summary>
		private static bool isLicensing;
		/// <summary>
		/// Set before the lock is taken, so a second EnsureInitialized call returns immediately
		/// even while the first is still checking.
		/// </summary>
		private static bool initialized;
		internal static byte[] PayloadBuffer;
		/// <summary>
		/// State words of the generator driven by SeedRandom and NextRandom; the shown methods read
		/// and write only A through D.
		/// </summary>
		private uint rngStateA;
		private uint rngStateB;
		private uint rngStateC;
		private uint rngStateD;
		private uint rngStateE;
		internal static byte[] KeyBuffer;
		internal static byte[] ProductKey;
		internal static string LicenseKey;
		internal static string LicenseText;
		private static System.Timers.Timer refreshTimer;
		private static DateTime lastRefresh;
		private static byte[] cachedToken;
		private static bool hasCachedToken;
		private static string CachedKeyPrimary;
		private static string CachedKeySecondary;
		private static string CachedKeyTertiary;
		private static string cachedWmiId;
		private static bool isLocked;
		private static bool isActivated;
		private static object contextLock;
		private static bool isDisposed;
		internal static bool IsTrialMode;
		internal static int ErrorCode;
		internal static LicenseSettings Status;
		private static string CachedAssemblyPath;
		internal static string LastKey;
		internal static string DeviceKey;
		private static string cachedDiskSerial;
		private static bool diskSerialLoaded;
		private static string cachedCpuIds;
		private static bool cpuIdsLoaded;
		private static string cachedAdapterMac;
		private static bool adapterMacLoaded;
		private static string cachedNetworkAddress;
		private static bool hasSerialNumber;
		private static string activationCode;
		private static bool boardKeyLoaded;
		private static string cachedPrimaryId;
		private static bool hasOwnerName;
		private static string cachedAdapterMac2;
		private static bool adapterMacLoaded2;
		private static string cachedNetworkId;
		private static bool hasProductName;
		private static string cachedDiskSerial2;
		private static bool diskSerialLoaded2;

		[DllImport("user32.dll", EntryPoint = "EnableWindow")]
		internal static extern bool EnableWindow(IntPtr windowHandle, bool enable);

		[DllImport("kernel32.dll", EntryPoint = "GetModuleFileName", SetLastError = true)]
		public static extern uint GetModuleFileName([In] IntPtr moduleHandle, [Out] StringBuilder fileName, [In][MarshalAs(UnmanagedType.U4)] int size);

		[DllImport("kernel32.dll", EntryPoint = "TerminateProcess", CharSet = CharSet.Auto, SetLastError = true)]
		internal static extern bool TerminateProcess(IntPtr processHandle, int exitCode);

		[DllImport("kernel32.dll", EntryPoint = "GetCurrentProcess", CharSet = CharSet.Ansi, SetLastError = true)]
		internal static extern IntPtr GetCurrentProcess();

		[DllImport("kernel32", EntryPoint = "GetFileSize", SetLastError = true)]
		private static extern uint GetFileSize(uint fileHandle, IntPtr fileSizeHigh);

		[DllImport("kernel32", EntryPoint = "ReadFile", SetLastError = true)]
		private static extern uint ReadFile(uint fileHandle, byte[] buffer, uint bytesToRead, ref uint bytesRead, IntPtr overlapped);

		[DllImport("kernel32", EntryPoint = "CreateFile", SetLastError = true)]
		private static extern uint CreateFile(string fileName, uint desiredAccess, uint shareMode, IntPtr securityAttributes, uint creationDisposition, uint flagsAndAttributes, IntPtr templateFile);

		[DllImport("kernel32.dll", EntryPoint = "CreateFile")]
		private static extern IntPtr CreateFileIntArgs(string fileName, uint desiredAccess, int shareMode, IntPtr securityAttributes, int creationDisposition, int flagsAndAttributes, IntPtr templateFile);

		[DllImport("kernel32.dll", EntryPoint = "WriteFile", SetLastError = true)]
		private static extern bool WriteFile(uint fileHandle, byte[] buffer, uint bytesToWrite, ref uint bytesWritten, IntPtr overlapped);

		[DllImport("kernel32.dll", EntryPoint = "CloseHandle", SetLastError = true)]
		private static extern bool CloseHandle(uint handle);

		[DllImport("iphlpapi.dll", EntryPoint = "GetAdaptersInfo", CharSet = CharSet.Ansi)]
		internal static extern int GetAdaptersInfo([In] IntPtr adapterInfo, [In][Out] ref long bufferLength);

		/// <summary>
		/// Gives every static its starting value; ErrorCode starts at -1 and Status at null until a
		/// check fills them in.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		static ComponentLicenseProvider()
		{
			SyncRoot = new object();
			LicenseLock = new object();
			licenseCache = new SortedList();
			keyCache = new SortedList();
			isLicensing = false;
			initialized = false;
			PayloadBuffer = new byte[0];
			KeyBuffer = new byte[32];
			ProductKey = new byte[16];
			LicenseKey = "";
			LicenseText = "";
			cachedToken = new byte[0];
			hasCachedToken = false;
			CachedKeyPrimary = string.Empty;
			CachedKeySecondary = string.Empty;
			CachedKeyTertiary = string.Empty;
			cachedWmiId = string.Empty;
			isLocked = false;
			isActivated = false;
			contextLock = new object();
			isDisposed = false;
			IsTrialMode = false;
			ErrorCode = -1;
			Status = null;
			CachedAssemblyPath = null;
			LastKey = "";
			DeviceKey = "";
			cachedDiskSerial = "";
			diskSerialLoaded = false;
			cachedCpuIds = "";
			cpuIdsLoaded = false;
			cachedAdapterMac = "";
			adapterMacLoaded = false;
			cachedNetworkAddress = "";
			hasSerialNumber = false;
			activationCode = "";
			boardKeyLoaded = false;
			cachedPrimaryId = "";
			hasOwnerName = false;
			cachedAdapterMac2 = "";
			adapterMacLoaded2 = false;
			cachedNetworkId = "";
			hasProductName = false;
			cachedDiskSerial2 = "";
			diskSerialLoaded2 = false;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static int ProbeValue()
		{
			return 0;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private void OnDoWork(object sender, DoWorkEventArgs e)
		{
			object[] array = (object[])e.Argument;
			LicenseContext licenseContext = array[0] as LicenseContext;
			Type type = array[1] as Type;
			object instance = array[2];
			bool allowExceptions = (bool)array[3];
			bool lockTaken = false;
			object obj = null;
			try
			{
				Monitor.Enter(obj = SyncRoot, ref lockTaken);
				// The result becomes e.Result, but the caller of GetLicense has already received a
				// placeholder license by then.
				e.Result = CheckLicense(licenseContext, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
			}
			finally
			{
				if (lockTaken)
				{
					Monitor.Exit(obj);
				}
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private void OnWorkCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			bool lockTaken = false;
			object obj = null;
			try
			{
				Monitor.Enter(obj = SyncRoot, ref lockTaken);
				LicenseCore.OnLicenseChecked();
			}
			finally
			{
				if (lockTaken)
				{
					Monitor.Exit(obj);
				}
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public override global::System.ComponentModel.License GetLicense(LicenseContext context, global::System.Type type, object instance, bool allowExceptions)
		{
			// Marked before the re-entry test, so even a rejected nested request counts as a
			// request.
			LicenseCore.LicenseRequested = true;
			if (isLicensing)
			{
				return new ProviderLicense(this, "");
			}
			isLicensing = true;
			bool flag = true;
			// A null context counts as run time, so only an explicit Designtime usage mode forces
			// the synchronous check.
			if (context != null && context.UsageMode == LicenseUsageMode.Designtime)
			{
				flag = false;
			}
			// At run time ProbeValue yields 0, so this branch is taken; the worker's events are
			// wired before RunWorkerAsync so completion cannot be missed.
			if (ProbeValue() != 1718264361 && flag)
			{
				BackgroundWorker backgroundWorker = new BackgroundWorker();
				backgroundWorker.DoWork += OnDoWork;
				backgroundWorker.RunWorkerCompleted += OnWorkCompleted;
				backgroundWorker.RunWorkerAsync(new object[4] { context, type, instance, allowExceptions });
				return new ProviderLicense(this, "");
			}
			// Design-time path: the check runs inline on the caller's thread without SyncRoot, and
			// its result is returned directly.
			global::System.ComponentModel.License result = CheckLicense(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
			// Cleared only on this synchronous path, after the check and before the completion
			// notice.
			isLicensing = false;
			LicenseCore.OnLicenseChecked();
			return result;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void EnsureInitialized()
		{
			if (initialized)
			{
				return;
			}
			initialized = true;
			bool lockTaken = false;
			object obj = null;
			try
			{
				Monitor.Enter(obj = SyncRoot, ref lockTaken);
				new ComponentLicenseProvider().CheckLicense(null, Type.GetTypeFromHandle(f.TypeHandleResolver.ResolveTypeHandle(33554465)), true, true, false, false, false, "", "", null, false, false, false);
				LicenseCore.OnLicenseChecked();
			}
			finally
			{
				if (lockTaken)
				{
					Monitor.Exit(obj);
				}
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetLicenseLocation(string fileName)
		{
			string text = GetAssemblyDirectory(LicenseManager.CurrentContext);
			return string.Format(KeyValidator.DecodeResourceString(8), text, typeof(ComponentLicenseProvider).Assembly.GetName().Name + KeyValidator.DecodeResourceString(12) + fileName);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetLicenseFolder(string fileName)
		{
			string text = GetAssemblyDirectory(LicenseManager.CurrentContext);
			return string.Format(KeyValidator.DecodeResourceString(16), text, typeof(ComponentLicenseProvider).Assembly.GetName().Name + KeyValidator.DecodeResourceString(12) + fileName);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetTempLicensePath(string fileName)
		{
			return string.Format(KeyValidator.DecodeResourceString(8), Path.GetTempPath(), typeof(ComponentLicenseProvider).Assembly.GetName().Name + KeyValidator.DecodeResourceString(12) + fileName);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string ComputeHexHash(string value)
		{
			if (value == null || value.Length == 0)
			{
				return string.Empty;
			}
			// Encoding.Default depends on the machine's code page, so text outside ASCII can hash
			// differently on different systems.
			byte[] bytes = Encoding.Default.GetBytes(value);
			byte[] array = KeyValidator.HashBytes(bytes);
			// BitConverter.ToString gives pairs of upper-case hex digits joined by separators; the
			// decoded string is stripped so only the hex digits remain.
			return BitConverter.ToString(array).Replace(KeyValidator.DecodeResourceString(20), "");
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetAssemblyDirectory(LicenseContext context)
		{
			string text = null;
			if (context != null)
			{
				ITypeResolutionService typeResolutionService = (ITypeResolutionService)context.GetService(typeof(ITypeResolutionService));
				if (typeResolutionService != null)
				{
					text = Path.GetDirectoryName(typeResolutionService.GetPathOfAssembly(typeof(ComponentLicenseProvider).Assembly.GetName()));
				}
			}
			if (text != null)
			{
				return text;
			}
			text = typeof(ComponentLicenseProvider).Assembly.CodeBase;
			// A CodeBase with the expected URI prefix has that prefix removed to leave a file
			// path; any other form is replaced by the loaded module's full path.
			if (text.StartsWith(KeyValidator.DecodeResourceString(24)))
			{
				text = text.Replace(KeyValidator.DecodeResourceString(24), "");
			}
			else
			{
				text = typeof(ComponentLicenseProvider).Module.FullyQualifiedName;
			}
			return Path.GetDirectoryName(text);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal void SeedRandom(int seed)
		{
			rngStateA = (uint)seed;
			rngStateB = 842502087u;
			rngStateC = 3579807591u;
			rngStateD = 273326509u;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextRandom()
		{
			// With rngStateA = 1, num = 1 ^ 2048 = 2049, and num ^ (num >> 8) = 2049 ^ 8 = 2057,
			// which is folded into the new rngStateD.
			uint num = rngStateA ^ (rngStateA << 11);
			rngStateA = rngStateB;
			rngStateB = rngStateC;
			rngStateC = rngStateD;
			rngStateD = rngStateD ^ (rngStateD >> 19) ^ (num ^ (num >> 8));
			// Masking to 31 bits keeps the result non-negative; int.MaxValue is rejected and
			// redrawn, so results fall in 0 to int.MaxValue - 1.
			uint num2 = rngStateD & 0x7FFFFFFF;
			if (num2 == int.MaxValue)
			{
				return NextRandom();
			}
			return (int)num2;
		}
	}
}
