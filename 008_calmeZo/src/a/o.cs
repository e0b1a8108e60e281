/*
 * Supplies component licenses through the LicenseProvider hook and also provides a seedable
 * xorshift random generator and helpers for building file paths next to the assembly or in the
 * temp folder. GetLicense either runs the check at once through kf (at design time) or hands the
 * same arguments to a BackgroundWorker and returns a placeholder license. Both the worker body and
 * its completion handler take the shared syncRoot lock, as does EnsureInitialized, so those kf
 * runs never overlap. The static checkRunning flag makes a nested GetLicense call return the
 * placeholder instead of starting a second check.
 */
using System.Runtime.InteropServices;
using System.Diagnostics.CodeAnalysis;
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
namespace a
{
	[DesignTimeVisible(false)]
	internal partial class o : LicenseProvider
	{
		private const int BypassCode = 1718264361;
		/// <summary>
		/// Equal to 2^-31; NextInt(int) uses the same factor inline to turn a 31-bit value into a
		/// fraction in [0, 1).
		/// </summary>
		private const double IntScale = 4.656612873077393e-10;
		/// <summary>
		/// Equal to 2^-32, the matching factor for a full 32-bit unsigned value.
		/// </summary>
		private const double UIntScale = 2.3283064365386963e-10;
		/// <summary>
		/// Starting words for the y, z and w generator state that Seed copies in, so only x depends
		/// on the caller's seed.
		/// </summary>
		private const uint SeedY = 842502087u;
		private const uint SeedZ = 3579807591u;
		private const uint SeedW = 273326509u;
		private const uint Bit30 = 1073741824u;
		private const uint Bit31 = 2147483648u;
		private const uint FlagPrimary = 1u;
		private const uint FlagSecondary = 2u;
		private const uint ModeOne = 1u;
		private const uint ModeTwo = 2u;
		private const uint ModeThree = 3u;
		private const uint ModeFour = 4u;

		internal static object syncRoot;
		internal static object secondarySyncRoot;
		private static SortedList primaryEntries;
		private static SortedList secondaryEntries;
		/// <summary>
		/// Set while a GetLicense check is in progress, so a nested GetLicense gets the placeholder
		/// license instead of a second check.
		/// </summary>
		private static bool checkRunning;
		/// <summary>
		/// Set before the lock in EnsureInitialized, so later calls skip the setup.
		/// </summary>
		private static bool initialized;
		internal static byte[] dataBuffer;
		/// <summary>
		/// Four-word xorshift state advanced by both NextInt overloads; Seed must run first to give
		/// a repeatable sequence.
		/// </summary>
		private uint rngX;
		private uint rngY;
		private uint rngZ;
		private uint rngW;
		private uint rngBits;
		internal static byte[] keyBytes;
		internal static byte[] ivBytes;
		internal static string cachedText1;
		internal static string cachedText2;
		private static System.Timers.Timer checkTimer;
		private static DateTime lastCheckTime;
		private static byte[] cachedData;
		private static bool cachedDataLoaded;
		private static string storedValue1;
		private static string storedValue2;
		private static string storedValue3;
		private static string storedValue4;
		private static bool stateFlag1;
		private static bool stateFlag2;
		private static object stateLock;
		private static bool stateFlag3;
		internal static bool validated;
		internal static int statusCode;
		internal static o.r lastResult;
		private static string hostText;
		internal static string infoText1;
		internal static string infoText2;
		private static string option1Text;
		private static bool option1Enabled;
		private static string option2Text;
		private static bool option2Enabled;
		private static string option3Text;
		private static bool option3Enabled;
		private static string option4Text;
		private static bool option4Enabled;
		private static string option5Text;
		private static bool option5Enabled;
		private static string option6Text;
		private static bool option6Enabled;
		private static string option7Text;
		private static bool option7Enabled;
		private static string option8Text;
		private static bool option8Enabled;
		private static string option9Text;
		private static bool option9Enabled;

		[DllImport("user32.dll", EntryPoint = "EnableWindow")]
		internal static extern bool EnableWindow(IntPtr windowHandle, bool enable);

		[DllImport("kernel32.dll", EntryPoint = "GetModuleFileName", SetLastError = true)]
		public static extern uint GetModuleFileName([In] IntPtr moduleHandle, [Out] StringBuilder fileName, [In] [MarshalAs(UnmanagedType.U4)] int size);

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
		private static extern IntPtr CreateFileHandle(string fileName, uint desiredAccess, int shareMode, IntPtr securityAttributes, int creationDisposition, int flagsAndAttributes, IntPtr templateFile);

		[DllImport("kernel32.dll", EntryPoint = "WriteFile", SetLastError = true)]
		private static extern bool WriteFile(uint fileHandle, byte[] buffer, uint bytesToWrite, ref uint bytesWritten, IntPtr overlapped);

		[DllImport("kernel32.dll", EntryPoint = "CloseHandle", SetLastError = true)]
		private static extern bool CloseHandle(uint handle);

		[DllImport("iphlpapi.dll", EntryPoint = "GetAdaptersInfo", CharSet = CharSet.Ansi)]
		internal static extern int GetAdaptersInfo(IntPtr adapterInfo, ref long bufferLength);

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static int GetBypassCode()
		{
			return 0;
		}

		/// <summary>
		/// The design-time context forces a synchronous check so the caller gets kf's license
		/// directly. At run time the check moves to a background worker and a placeholder license
		/// is returned at once.
		/// </summary>
		public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
		{
			IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.BFFGAOFOAJOKCLKOBCOGBKOICHGNKALFGDKM = true;
			if(checkRunning)
			{
				// Reentrant call while a check is running; return the placeholder without touching
				// checkRunning.
				return new PMMJEBNPMLMDBHHHBHKCPDMJJKDNAIOJKJEO(this, "");
			}
			checkRunning = true;
			bool runAsync = true;
			if(context != null)
			{
				if(context.UsageMode == LicenseUsageMode.Designtime)
				{
					runAsync = false;
				}
			}
			// GetBypassCode returns 0 here, so this test always holds and only the design-time
			// case reaches the synchronous call below.
			if(GetBypassCode() != 1718264361)
			{
				if(runAsync)
				{
					var worker = new BackgroundWorker();
					worker.DoWork += new DoWorkEventHandler(this.OnCheckLicense);
					worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.OnCheckCompleted);
					// The argument order (context, type, instance, allowExceptions) must match the
					// unpacking in OnCheckLicense.
					worker.RunWorkerAsync(new object[] { context, type, instance, allowExceptions});
					return new PMMJEBNPMLMDBHHHBHKCPDMJJKDNAIOJKJEO(this, "");
				}
			}
			var license = kf(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
			// Cleared only on the synchronous path, after kf returns.
			checkRunning = false;
			IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA();
			return license;
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		private void OnCheckLicense(object sender, DoWorkEventArgs args)
		{
			// Unpacks the array built in GetLicense; the cast of element 3 unboxes, so it must
			// hold a bool.
			object[] arguments = (object[])args.Argument;
			System.ComponentModel.LicenseContext context = arguments[0] as System.ComponentModel.LicenseContext;
			System.Type type = arguments[1] as System.Type;
			object instance = arguments[2];
			System.Boolean allowExceptions = (System.Boolean)arguments[3];
			// The lock keeps this kf run from overlapping EnsureInitialized or another worker's
			// completion step.
			lock(syncRoot)
			{
				args.Result = kf(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private void OnCheckCompleted(object sender, RunWorkerCompletedEventArgs args)
		{
			lock(syncRoot)
			{
				IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA();
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void EnsureInitialized()
		{
			if(!initialized)
			{
				// Set before taking the lock, so a call made while setup is running returns
				// immediately.
				initialized = true;
				lock(syncRoot)
				{
					// Runs kf with no license context, so GetAssemblyDirectory-style lookups fall
					// back to the assembly's own location.
					new o().kf(null, Type.GetTypeFromHandle(f.m.e53w34m968awCm9P85taUZe(33554469)), true, true, false, false, false, "", "", null, false, false, false);
					IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA();
				}
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetAssemblyFilePath(string suffix)
		{
			// Resolves the directory through the current LicenseManager context, so at design time
			// it can come from the type resolution service.
			string directory = GetAssemblyDirectory(LicenseManager.CurrentContext);
			return string.Format(c.h.ep(916), directory, (typeof(o).Assembly.GetName().Name + c.h.ep(920) + suffix));
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetAssemblyAlternateFilePath(string suffix)
		{
			string directory = GetAssemblyDirectory(LicenseManager.CurrentContext);
			return string.Format(c.h.ep(924), directory, (typeof(o).Assembly.GetName().Name + c.h.ep(920) + suffix));
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetTempFilePath(string suffix)
		{
			// Same naming scheme as GetAssemblyFilePath but rooted at the user's temp path.
			return string.Format(c.h.ep(916), Path.GetTempPath(), typeof(o).Assembly.GetName().Name + c.h.ep(920) + suffix);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string HashToHex(string text)
		{
			// Null and empty text both give an empty string without calling c.h.em.
			if(text == null || text.Length == 0)
			{
				return string.Empty;
			}
			// Encoding.Default is the system's active code page, so non-ASCII text can hash
			// differently on machines set to different code pages.
			byte[] oldBuffer = Encoding.Default.GetBytes(text);
			byte[] newBuffer = c.h.em(oldBuffer);
			// BitConverter.ToString yields pairs like "0A-FF"; whatever c.h.ep(928) returns is
			// stripped from that text.
			string hex = BitConverter.ToString(newBuffer).Replace(c.h.ep(928), "");
			return (hex);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetAssemblyDirectory(LicenseContext context)
		{
			string localDirectory = null;
			// A design-time context can supply an ITypeResolutionService that knows the assembly's
			// real path; a null context or missing service falls through to reflection.
			if(context != null)
			{
				ITypeResolutionService resolver = (ITypeResolutionService)context.GetService(typeof(ITypeResolutionService));
				if(resolver != null)
				{
					localDirectory = Path.GetDirectoryName(resolver.GetPathOfAssembly(typeof(o).Assembly.GetName()));
				}
			}
			if(localDirectory != null)
			{
				return (localDirectory);
			}
			localDirectory = typeof(o).Assembly.CodeBase;
			// When CodeBase begins with the c.h.ep(932) prefix, that prefix is cut away and the
			// rest is used as a path; otherwise the module's full file name is used.
			if(localDirectory.StartsWith(c.h.ep(932)))
			{
				localDirectory = localDirectory.Replace(c.h.ep(932), "");
			}
			else
			{
				localDirectory = typeof(o).Module.FullyQualifiedName;
			}
			return (Path.GetDirectoryName(localDirectory));
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal void Seed(int seed)
		{
			// Only x carries the caller's seed; equal seeds give equal sequences.
			rngX = (uint)seed;
			rngY = 842502087;
			rngZ = 3579807591;
			rngW = 273326509;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextInt()
		{
			// One xorshift step with shifts 11, 19 and 8: the old x is mixed into a new w while y,
			// z and w slide down one place.
			uint t = (rngX ^ (rngX << 11));
			rngX = rngY;
			rngY = rngZ;
			rngZ = rngW;
			rngW = (rngW ^ (rngW >> 19) ^ (t ^ (t >> 8)));
			uint value = rngW & 0x7FFFFFFFU;
			// Masking leaves 0 to 0x7FFFFFFF; the top value is rejected and another step is drawn,
			// so results lie in [0, int.MaxValue - 1].
			if(value == 0x7FFFFFFF)
			{
				return (NextInt());
			}
			return ((int)value);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextInt(int maxValue)
		{
			// Negative bounds throw; a bound of 0 always yields 0.
			if(maxValue < 0)
			{
				throw new Exception(c.h.ep(936) + maxValue.ToString() + c.h.ep(940));
			}
			uint t = (rngX ^ (rngX << 11));
			rngX = rngY;
			rngY = rngZ;
			rngZ = rngW;
			// The masked w is scaled by 2^-31 and then by maxValue, then truncated. For example, w
			// masked to 1073741824 gives 0.5, and 0.5 times 10 truncates to 5, so results stay in
			// [0, maxValue).
			return ((int)((4.656612873077393E-10) * (Int32.MaxValue & (int)(rngW = (rngW ^ (rngW >> 19) ^ (t ^ (t >> 8))))) * maxValue));
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal int NextInRange(int minValue, int maxValue)
		{
			int value = jg(minValue, maxValue);
			// Any jg result outside [minValue, maxValue] is replaced by maxValue; with a range of
			// 0 to 10, a value of 12 returns 10.
			if(value < minValue || value > maxValue)
			{
				return (maxValue);
			}
			return (value);
		}
	}
}
