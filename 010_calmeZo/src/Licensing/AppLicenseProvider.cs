/*
 * Hands out component-model licenses for a requested type by running the check in the instance
 * method pl, either on the calling thread or on a BackgroundWorker while the caller gets a
 * PendingLicense. Static state is shared by every instance: SyncRoot guards the calls into pl made
 * from the worker and from EnsureInitialized, IsValidating makes later GetLicense calls return a
 * PendingLicense at once, and IsInitialized lets EnsureInitialized skip its check once it has
 * started. Helper methods build file paths beside the assembly or in the temp folder and
 * hex-encode a hash of text. Each instance also carries a four-word xorshift generator that
 * SeedRandom must set before NextRandom or NextRandomBelow is used.
 */
using		App.Verification;
using		Metadata;
using		System;
using		System.Collections;
using		System.Collections.Generic;
using		System.ComponentModel;
using		System.ComponentModel.Design;
using		System.IO;
using		System.Management;
using		System.Net.NetworkInformation;
using		System.Reflection;
using		System.Runtime.CompilerServices;
using		System.Runtime.InteropServices;
using		System.Security.Cryptography;
using		System.Text;
using		System.Threading;
using		System.Windows.Forms;

namespace Licensing
{
	[DesignTimeVisible(false)]
	internal partial class AppLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// Win32 entry points reached through P/Invoke, with the parameters p0, p1 and so on in the
		/// order of the native arguments.
		/// </summary>
		[DllImport("user32.dll", CallingConvention = CallingConvention.StdCall)]
		internal static extern bool EnableWindow(nint p0, bool p1);

		[DllImport("kernel32.dll", SetLastError = true)]
		public static extern UInt32 GetModuleFileName([In] nint p0, [Out] StringBuilder p1, [In][MarshalAs(UnmanagedType.U4)] int p2);

		[DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
		internal static extern bool TerminateProcess(nint p0, Int32 p1);

		[DllImport("kernel32.dll", CharSet = CharSet.Ansi, SetLastError = true)]
		internal static extern nint GetCurrentProcess();

		/// <summary>
		/// Equal to the literal that GetLicense compares ComputeCheckValue's result with.
		/// </summary>
		private const int ValidationCode = 1718264361;

		/// <summary>
		/// 2^-31, which NextRandomBelow multiplies a 31-bit value by to get a fraction in [0, 1).
		/// </summary>
		private const double InverseIntRange = 4.656612873077393E-10;

		/// <summary>
		/// 2^-32, the same scale for a full 32-bit value.
		/// </summary>
		private const double InverseUIntRange = 2.3283064365386963E-10;

		/// <summary>
		/// These three values match the literals SeedRandom loads into state words B, C and D.
		/// </summary>
		private const uint InitialSeedA = 842502087u;

		private const uint InitialSeedB = 3579807591u;

		private const uint InitialSeedC = 273326509u;

		/// <summary>
		/// 0x40000000 and 0x80000000, single-bit masks for bit 30 and bit 31.
		/// </summary>
		private const uint Bit30Mask = 1073741824u;

		private const uint SignBitMask = 2147483648u;

		private const uint StateA = 1u;

		private const uint StateB = 2u;

		private const uint StateC = 1u;

		private const uint StateD = 2u;

		private const uint StateE = 3u;

		private const uint StateF = 4u;

		/// <summary>
		/// Taken in ValidateInBackground, OnValidationCompleted and EnsureInitialized, and released
		/// in finally blocks.
		/// </summary>
		internal static Object SyncRoot;

		internal static Object CacheLock;

		private static SortedList ResultCache;

		private static SortedList KeyCache;

		/// <summary>
		/// Set when GetLicense starts a check, and cleared only on its synchronous path.
		/// </summary>
		private static bool IsValidating;

		private static bool IsInitialized;

		internal static byte[] EmptyBytes;

		/// <summary>
		/// Xorshift state, with A the oldest word and D the newest, advanced by NextRandom and
		/// NextRandomBelow.
		/// </summary>
		private UInt32 randomStateA;

		private UInt32 randomStateB;

		private UInt32 randomStateC;

		private UInt32 randomStateD;

		private UInt32 randomCounter;

		internal static byte[] KeyBytes;

		internal static byte[] IvBytes;

		internal static String LicenseData;

		internal static String LicenseSignature;

		private static System.Timers.Timer RefreshTimer;

		private static DateTime LastCheckTime;

		private static byte[] PayloadBytes;

		private static bool HasPayload;

		private static String CustomerName;

		private static String CustomerEmail;

		private static String OrderNumber;

		private static String ProductCode;

		private static bool IsTrial;

		private static bool IsExpired;

		private static Object PayloadLock;

		private static bool IsLicensed;

		internal static bool IsRevoked;

		internal static int DaysRemaining;

		internal static LicenseLoader ActiveMode;

		private static String CurrentUser;

		internal static string MachineId;

		internal static string ComputerName;

		private static String ServerUrl;

		private static bool UseProxy;

		private static String ProxyAddress;

		private static bool AllowOffline;

		private static String OfflineToken;

		private static bool IsOffline;

		private static String ReferralCode;

		private static bool IsReferred;

		private static String Region;

		private static bool IsRegional;

		private static String RegisteredTo;

		private static bool IsRegistered;

		private static String SupportEmail;

		private static bool HasSupport;

		private static String LicenseType;

		private static bool IsPerpetual;

		private static String LastError;

		private static bool IsCancelled;

		[DllImport("kernel32", SetLastError = true)]
		private static extern UInt32 GetFileSize(UInt32 p0, nint p1);

		[DllImport("kernel32", SetLastError = true)]
		private static extern UInt32 ReadFile(UInt32 p0, Byte[] p1, UInt32 p2, ref UInt32 p3, nint p4);

		[DllImport("kernel32", SetLastError = true)]
		private static extern UInt32 CreateFile(String p0, UInt32 p1, UInt32 p2, nint p3, UInt32 p4, UInt32 p5, nint p6);

		[DllImport("kernel32.dll", EntryPoint = "CreateFile")]
		private static extern nint CreateFileAlternate(String p0, UInt32 p1, Int32 p2, nint p3, Int32 p4, Int32 p5, nint p6);

		[DllImport("kernel32.dll", SetLastError = true)]
		private static extern bool WriteFile(UInt32 p0, Byte[] p1, UInt32 p2, ref UInt32 p3, nint p4);

		[DllImport("kernel32.dll", SetLastError = true)]
		private static extern bool CloseHandle(UInt32 p0);

		/// <summary>
		/// p1 passes the buffer size in and out by reference.
		/// </summary>
		[DllImport("IPHLPAPI.DLL", CharSet = CharSet.Ansi)]
		internal static extern int GetAdaptersInfo(nint p0, ref long p1);

		[MethodImpl(MethodImplOptions.NoInlining)]
		static AppLicenseProvider()
		{
			SyncRoot = new object();
			CacheLock = new object();
			ResultCache = new SortedList();
			KeyCache = new SortedList();
			IsValidating = false;
			IsInitialized = false;
			EmptyBytes = new byte[0];
			// placeholder key material
			KeyBytes = new byte[32];
			IvBytes = new byte[16];
			LicenseData = "";
			LicenseSignature = "";
			PayloadBytes = new byte[0];
			HasPayload = false;
			CustomerName = string.Empty;
			CustomerEmail = string.Empty;
			OrderNumber = string.Empty;
			ProductCode = string.Empty;
			IsTrial = false;
			IsExpired = false;
			PayloadLock = new object();
			IsLicensed = false;
			IsRevoked = false;
			DaysRemaining = -1;
			ActiveMode = null;
			CurrentUser = null;
			MachineId = "";
			ComputerName = "";
			ServerUrl = "";
			UseProxy = false;
			ProxyAddress = "";
			AllowOffline = false;
			OfflineToken = "";
			IsOffline = false;
			ReferralCode = "";
			IsReferred = false;
			Region = "";
			IsRegional = false;
			RegisteredTo = "";
			IsRegistered = false;
			SupportEmail = "";
			HasSupport = false;
			LicenseType = "";
			IsPerpetual = false;
			LastError = "";
			IsCancelled = false;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static int ComputeCheckValue()
		{
			return 0;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private void ValidateInBackground(Object sender, DoWorkEventArgs args)
		{
			Object[] arguments = (Object[])args.Argument;
			LicenseContext licenseContext = arguments[0] as LicenseContext;
			Type type = arguments[1] as Type;
			Object instance = arguments[2];
			Boolean allowExceptions = (Boolean)arguments[3];
			bool lockTaken = false;
			Object lockObject = null;
			try
			{
				// lockTaken tells the finally block whether Enter took the lock, so Exit runs only
				// in that case.
				Monitor.Enter(lockObject = SyncRoot, ref lockTaken);
				args.Result = pl(licenseContext, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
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
		private void OnValidationCompleted(Object sender, RunWorkerCompletedEventArgs args)
		{
			bool lockTaken = false;
			Object lockObject = null;
			try
			{
				Monitor.Enter(lockObject = SyncRoot, ref lockTaken);
				LicenseCore.ActivationState.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA();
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
		public override License GetLicense(LicenseContext context, Type type, Object instance, Boolean allowExceptions)
		{
			LicenseCore.ActivationState.BFFGAOFOAJOKCLKOBCOGBKOICHGNKALFGDKM = true;
			if (IsValidating)
			{
				return new PendingLicense(this, "");
			}
			IsValidating = true;
			Boolean runInBackground = true;
			// A null context counts as runtime, so it takes the background path.
			if (context != null && context.UsageMode == LicenseUsageMode.Designtime)
			{
				runInBackground = false;
			}
			if (ComputeCheckValue() != 1718264361)
			{
				if (runInBackground)
				{
					BackgroundWorker backgroundWorker = new BackgroundWorker();
					backgroundWorker.DoWork += ValidateInBackground;
					backgroundWorker.RunWorkerCompleted += OnValidationCompleted;
					// The array order must match the indexes ValidateInBackground reads: 0
					// context, 1 type, 2 instance, 3 allowExceptions.
					backgroundWorker.RunWorkerAsync(new Object[4] { context, type, instance, allowExceptions });
					return new PendingLicense(this, "");
				}
			}
			// Unlike ValidateInBackground, this call to pl is made without taking SyncRoot.
			License license = pl(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
			IsValidating = false;
			LicenseCore.ActivationState.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA();
			return license;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void EnsureInitialized()
		{
			if (!IsInitialized)
			{
				IsInitialized = true;
				bool lockTaken = false;
				Object lockObject = null;
				try
				{
					Monitor.Enter(lockObject = SyncRoot, ref lockTaken);
					new AppLicenseProvider().pl(null, Type.GetTypeFromHandle(TypeHandles.e53w34m968awCm9P85taUZe(33554481)), (object)true, true, false, false, false, "", "", null, false, false, false);
					LicenseCore.ActivationState.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA();
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(lockObject);
					}
				}
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static String FormatLicensePath(String fileName)
		{
			String directory = GetAssemblyDirectory(LicenseManager.CurrentContext);
			return String.Format(ResourceStringDecoder.DecodeResourceString(292), directory, Type.GetTypeFromHandle(TypeHandles.e53w34m968awCm9P85taUZe(33554473)).Assembly.GetName().Name + ResourceStringDecoder.DecodeResourceString(296) + fileName);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static String FormatContextPath(String fileName)
		{
			String directory = GetAssemblyDirectory(LicenseManager.CurrentContext);
			return String.Format(ResourceStringDecoder.DecodeResourceString(300), directory, Type.GetTypeFromHandle(TypeHandles.e53w34m968awCm9P85taUZe(33554473)).Assembly.GetName().Name + ResourceStringDecoder.DecodeResourceString(296) + fileName);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static String FormatTempPath(String fileName)
		{
			return String.Format(ResourceStringDecoder.DecodeResourceString(292), Path.GetTempPath(), Type.GetTypeFromHandle(TypeHandles.e53w34m968awCm9P85taUZe(33554473)).Assembly.GetName().Name + ResourceStringDecoder.DecodeResourceString(296) + fileName);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static String ComputeHexHash(String text)
		{
			if (text == null || text.Length == 0)
			{
				return String.Empty;
			}
			// Encoding.Default depends on the platform and system code page, so the same text can
			// hash differently on other machines.
			Byte[] bytes = Encoding.Default.GetBytes(text);
			Byte[] hash = ResourceStringDecoder.jt(bytes);
			return BitConverter.ToString(hash).Replace(ResourceStringDecoder.DecodeResourceString(304), "");
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static String GetAssemblyDirectory(LicenseContext context)
		{
			String fullName = null;
			if (context != null)
			{
				ITypeResolutionService typeResolutionService = (ITypeResolutionService)context.GetService(typeof(ITypeResolutionService));
				if (typeResolutionService != null)
				{
					fullName = Path.GetDirectoryName(typeResolutionService.GetPathOfAssembly(Type.GetTypeFromHandle(TypeHandles.e53w34m968awCm9P85taUZe(33554473)).Assembly.GetName()));
				}
			}
			if (fullName != null)
			{
				return fullName;
			}
			fullName = Type.GetTypeFromHandle(TypeHandles.e53w34m968awCm9P85taUZe(33554473)).Assembly.CodeBase;
			// CodeBase is used only when it starts with the decoded prefix, which is then
			// stripped; otherwise the module's FullyQualifiedName is used.
			if (fullName.StartsWith(ResourceStringDecoder.DecodeResourceString(308)))
			{
				fullName = fullName.Replace(ResourceStringDecoder.DecodeResourceString(308), "");
			}
			else
			{
				fullName = Type.GetTypeFromHandle(TypeHandles.e53w34m968awCm9P85taUZe(33554473)).Module.FullyQualifiedName;
			}
			return Path.GetDirectoryName(fullName);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal void SeedRandom(Int32 seed)
		{
			randomStateA = (uint)seed;
			randomStateB = 842502087u;
			randomStateC = 3579807591u;
			randomStateD = 273326509u;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal Int32 NextRandom()
		{
			uint num = randomStateA ^ (randomStateA << 11);
			randomStateA = randomStateB;
			randomStateB = randomStateC;
			randomStateC = randomStateD;
			randomStateD = (randomStateD ^ (randomStateD >> 19)) ^ (num ^ (num >> 8));
			uint num2 = randomStateD & 0x7FFFFFFF;
			return (num2 != 2147483647u) ? ((int)num2) : NextRandom();
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal Int32 NextRandomBelow(Int32 upperBound)
		{
			// A negative bound throws before any state word changes.
			if (upperBound < 0)
			{
				throw new Exception(ResourceStringDecoder.DecodeResourceString(312) + upperBound.ToString() + ResourceStringDecoder.DecodeResourceString(316));
			}
			uint num = randomStateA ^ (randomStateA << 11);
			randomStateA = randomStateB;
			randomStateB = randomStateC;
			randomStateC = randomStateD;
			return (Int32)(4.656612873077393E-10 * (int)((randomStateD = (randomStateD ^ (randomStateD >> 19)) ^ (num ^ (num >> 8))) & 0x7FFFFFFF) * upperBound);
		}
	}
}
