/*
 * Supplies component licenses through the .NET LicenseProvider model. GetLicense either starts
 * validation on a BackgroundWorker and returns a placeholder license at once, or validates
 * synchronously when in design-time mode, and Initialize runs a one-time validation with no
 * LicenseContext. The worker, its completion handler and Initialize hold SyncRoot while they
 * validate and while they call LicenseSession.CompleteValidation. Helper methods build
 * file-related messages, turn text into a hex digest string and locate the licensed assembly's
 * folder, and native Win32 calls for files, processes, windows and network adapters are declared
 * at the end.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using App.Resources2;
using g;
using LicenseLocking;

namespace Licensing
{
    [DesignTimeVisible(false)]
    internal partial class RuntimeLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// GetLicense compares ReadLicenseState's result against this value, and any other value
        /// sends non-design-time requests to the background worker.
        /// </summary>
        private const int ValidationCode = 1718264361;
        private const double RandomScale = 4.656612873077393e-10;
        private const double InverseRandomScale = 2.3283064365386963e-10;
        /// <summary>
        /// SetSeed writes these same three values, as literals, into stateSecond, stateThird and
        /// stateFourth.
        /// </summary>
        private const uint SeedA = 842502087u;
        private const uint SeedB = 3579807591u;
        private const uint SeedC = 273326509u;
        private const uint Bit30 = 1073741824u;
        private const uint Bit31 = 2147483648u;
        private const uint StateFirst = 1u;
        private const uint StateSecond = 2u;
        private const uint ModeFirst = 1u;
        private const uint ModeSecond = 2u;
        private const uint ModeThird = 3u;
        private const uint ModeFourth = 4u;

        /// <summary>
        /// Per-instance generator state. SetSeed assigns the first four of these fields, and
        /// stateFifth is not touched by it.
        /// </summary>
        private uint stateValue;
        private uint stateSecond;
        private uint stateThird;
        private uint stateFourth;
        private uint stateFifth;

        /// <summary>
        /// Locked by RunValidationWork, OnValidationCompleted and Initialize around validation and
        /// session completion.
        /// </summary>
        internal static object SyncRoot = new object();
        internal static object ConfigSyncRoot = new object();
        private static SortedList CachedSettings = new SortedList();
        private static SortedList CachedFlags = new SortedList();
        /// <summary>
        /// Re-entry guard. While it is set, GetLicense returns an empty-key placeholder license
        /// without validating, and the synchronous path clears it after finishing.
        /// </summary>
        private static bool isValidating = false;
        /// <summary>
        /// Set before the lock is taken, so a second Initialize call returns immediately even while
        /// the first is still validating.
        /// </summary>
        private static bool isInitialized = false;
        internal static byte[] ProtectedData = new byte[0];
        internal static byte[] ResultBytes = new byte[32];
        internal static byte[] KeyBytes = new byte[16];
        internal static string KeyPrefix = "";
        internal static string ProductVersion = "";
        private static System.Timers.Timer refreshTimer;
        private static DateTime lastCheckTime;
        private static byte[] cachedBytes = new byte[0];
        private static bool hasCache = false;
        private static string CachedKeyOne = string.Empty;
        private static string CachedKeyTwo = string.Empty;
        private static string CachedKeyThree = string.Empty;
        private static string LicenseEdition = string.Empty;
        private static bool hasOwner = false;
        private static bool hasEdition = false;
        private static object lockObject = new object();
        private static bool isLocked = false;
        internal static bool IsLicensed = false;
        /// <summary>
        /// Starts at -1 before anything assigns it.
        /// </summary>
        internal static int Status = -1;
        internal static LicenseConfig LicenseData = null;
        private static string CachedModulePath = null;
        internal static string ErrorMessage = "";
        internal static string WarningMessage = "";
        private static string cachedProcessorId = "";
        private static bool hasHost = false;
        private static string cachedSystemSerial = "";
        private static bool hasUser = false;
        private static string cachedDiskSerial = "";
        private static bool diskSerialLoaded = false;
        private static string cachedMacAddress = "";
        private static bool hasCompany = false;
        private static string projectName = "";
        private static bool hasProject = false;
        private static string serialNumber = "";
        private static bool hasSerial = false;
        private static string dataPath = "";
        private static bool hasDataPath = false;
        private static string tokenText = "";
        private static bool hasToken = false;
        private static string signatureText = "";
        private static bool hasSignature = false;

        /// <summary>
        /// Returns the constant 0, which GetLicense compares against ValidationCode.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static int ReadLicenseState()
        {
            return 0;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void RunValidationWork(object sender, DoWorkEventArgs e)
        {
            // The array layout must match what GetLicense packs: context, type, instance, then
            // allowExceptions as a boxed bool. The unboxing cast throws if element 3 is not a
            // bool.
            object[] arguments = (object[])e.Argument;
            LicenseContext context = arguments[0] as LicenseContext;
            Type type = arguments[1] as Type;
            object instance = arguments[2];
            bool allowExceptions = (bool)arguments[3];
            bool lockTaken = false;

            try
            {
                // Monitor.Enter sets lockTaken only once the lock is actually held, so the finally
                // block releases the lock only if it was acquired, even if Enter itself throws.
                Monitor.Enter(SyncRoot, ref lockTaken);
                // The returned License becomes the worker's Result, which RunWorkerCompleted
                // handlers can read.
                e.Result = ValidateLicense(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            }
            finally
            {
                if (lockTaken)
                    Monitor.Exit(SyncRoot);
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void OnValidationCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            bool lockTaken = false;

            try
            {
                Monitor.Enter(SyncRoot, ref lockTaken);
                // Taking SyncRoot here keeps completion from overlapping a validation that is
                // still running in the worker.
                LicenseRuntime.LicenseSession.CompleteValidation();
            }
            finally
            {
                if (lockTaken)
                    Monitor.Exit(SyncRoot);
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            // Set before any early return, so every request is recorded on the session.
            LicenseRuntime.LicenseSession.IsValidationRequested = true;
            // A call made while a validation is in flight gets a placeholder license with an empty
            // key instead of starting a second validation.
            if (isValidating)
                return new RuntimeLicenseProvider.ProviderLicense(this, "");

            isValidating = true;
            bool runInBackground = true;

            // In design-time mode validation runs synchronously, so the caller receives
            // ValidateLicense's own result rather than a placeholder.
            if (context != null && context.UsageMode == LicenseUsageMode.Designtime)
                runInBackground = false;
            License license;

            // Example: ReadLicenseState gives 0, not 1718264361, so a runtime or null context goes
            // to the worker, while design time falls through to the synchronous call below.
            if (ReadLicenseState() != ValidationCode)
            {
                if (runInBackground)
                {
                    BackgroundWorker worker = new BackgroundWorker();
                    worker.DoWork += new DoWorkEventHandler(RunValidationWork);
                    worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(OnValidationCompleted);
                    object[] arguments = new object[4];
                    arguments[0] = context;
                    arguments[1] = type;
                    arguments[2] = instance;
                    arguments[3] = allowExceptions;
                    // The four arguments travel to RunValidationWork as a single object array, and
                    // the placeholder is returned without waiting for the worker.
                    worker.RunWorkerAsync(arguments);
                    return new RuntimeLicenseProvider.ProviderLicense(this, "");
                }
            }

            license = ValidateLicense(context, type, instance, allowExceptions, false, false, false, "", "", null, false, false, false);
            // Cleared only on this synchronous path, after ValidateLicense has returned.
            isValidating = false;
            LicenseRuntime.LicenseSession.CompleteValidation();

            return license;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void Initialize()
        {
            bool lockTaken;
            object syncObject = default;
            if (!isInitialized)
            {
                isInitialized = true;
                lockTaken = false;
                try
                {
                    // Capturing SyncRoot in syncObject makes the finally block exit the same
                    // object it entered.
                    Monitor.Enter(syncObject = SyncRoot, ref lockTaken);
                    // Validates with no LicenseContext, a type resolved from a handle, and the
                    // boxed value true as the instance argument.
                    new RuntimeLicenseProvider().ValidateLicense(null, Type.GetTypeFromHandle(HandleResolver.GetTypeHandle(33554455)), true, true, false, false, false, "", "", null, false, false, false);
                    LicenseRuntime.LicenseSession.CompleteValidation();
                }
                finally
                {
                    if (lockTaken)
                        Monitor.Exit(syncObject);
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildWarningMessage(string fileName)
        {
            // Fills the format string at index 112 with the assembly folder and with the
            // assembly's simple name joined to fileName by string 116.
            string directory = GetAssemblyDirectory(LicenseManager.CurrentContext);
            return string.Format(EmbeddedStringLoader.LookupString(112), (object)directory, (object)(Type.GetTypeFromHandle(HandleResolver.GetTypeHandle(33554447)).Assembly.GetName().Name + EmbeddedStringLoader.LookupString(116) + fileName));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildErrorMessage(string fileName)
        {
            // Same composition as BuildWarningMessage, but it uses the format string at index 120.
            string directory = GetAssemblyDirectory(LicenseManager.CurrentContext);
            return string.Format(EmbeddedStringLoader.LookupString(120), (object)directory, (object)(Type.GetTypeFromHandle(HandleResolver.GetTypeHandle(33554447)).Assembly.GetName().Name + EmbeddedStringLoader.LookupString(116) + fileName));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildTempMessage(string fileName)
        {
            // Same format as BuildWarningMessage, but with the user's temp directory in place of
            // the assembly folder.
            return string.Format(EmbeddedStringLoader.LookupString(112), (object)System.IO.Path.GetTempPath(), (object)(Type.GetTypeFromHandle(HandleResolver.GetTypeHandle(33554447)).Assembly.GetName().Name + EmbeddedStringLoader.LookupString(116) + fileName));
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComputeHash(string text)
        {
            // Null or empty input returns an empty string and is never hashed.
            if ((text == null) || (text.Length == 0))
            {
                return string.Empty;
            }
            // Encoding.Default is the system ANSI code page on .NET Framework and UTF-8 on .NET
            // Core and later, so the same text can produce different bytes on the two.
            byte[] bytes = Encoding.Default.GetBytes(text);
            byte[] digest = EmbeddedStringLoader.ComputeDigest(bytes);
            // BitConverter.ToString writes two uppercase hex digits per byte, separated by hyphens
            // (bytes 0x0A, 0xFF give "0A-FF"). Every occurrence of string 124 is then removed.
            return BitConverter.ToString(digest).Replace(EmbeddedStringLoader.LookupString(124), "");
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetAssemblyDirectory(LicenseContext context)
        {
            string path = null;
            // A design-time context may supply a type resolution service that reports where the
            // assembly was loaded from. Without a context or without that service, path stays
            // null.
            if (context != null)
            {
                ITypeResolutionService resolver = (ITypeResolutionService)context.GetService(Type.GetTypeFromHandle(HandleResolver.GetTypeHandle(16777394)));
                if (resolver != null)
                {
                    path = System.IO.Path.GetDirectoryName(resolver.GetPathOfAssembly(Type.GetTypeFromHandle(HandleResolver.GetTypeHandle(33554447)).Assembly.GetName()));
                }
            }
            if (path != null)
            {
                return path;
            }
            // Fallback: CodeBase is a URI-style location. If it starts with string 128, Replace
            // removes that string wherever it occurs, not just at the start; otherwise the
            // module's file path is used instead.
            path = Type.GetTypeFromHandle(HandleResolver.GetTypeHandle(33554447)).Assembly.CodeBase;
            if (path.StartsWith(EmbeddedStringLoader.LookupString(128)))
            {
                path = path.Replace(EmbeddedStringLoader.LookupString(128), "");
            }
            else
            {
                path = Type.GetTypeFromHandle(HandleResolver.GetTypeHandle(33554447)).Module.FullyQualifiedName;
            }
            // GetDirectoryName drops the file name and returns the containing folder.
            return System.IO.Path.GetDirectoryName(path);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal void SetSeed(int seed)
        {
            this.stateValue = (uint)seed;
            this.stateSecond = 842502087U;
            this.stateThird = 3579807591U;
            this.stateFourth = 273326509U;
        }

        /// <summary>
        /// Enables or disables mouse and keyboard input to a window.
        /// </summary>
        [DllImport("user32.dll", EntryPoint = "EnableWindow")]
        internal static extern bool EnableWindow(IntPtr hWnd, bool enable);

        /// <summary>
        /// Copies up to nSize characters of a module's path into lpFilename and returns the length
        /// copied. A zero hModule means the current process's executable.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "GetModuleFileName", SetLastError = true)]
        public static extern uint GetModuleFileName([In] IntPtr hModule, [Out] StringBuilder lpFilename, [In][MarshalAs(UnmanagedType.U4)] int nSize);

        /// <summary>
        /// Ends the given process at once with exitCode, without running managed finally blocks or
        /// finalizers.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "TerminateProcess", SetLastError = true, CharSet = CharSet.Auto)]
        internal static extern bool TerminateProcess(IntPtr hProcess, int exitCode);

        /// <summary>
        /// Returns a pseudo-handle for the current process, which does not need closing.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "GetCurrentProcess", SetLastError = true, CharSet = CharSet.Ansi)]
        internal static extern IntPtr GetCurrentProcess();

        /// <summary>
        /// GetFileSize, ReadFile, WriteFile and CloseHandle take handles as uint, which matches the
        /// return type of the CreateFile overload declared after them.
        /// </summary>
        [DllImport("kernel32", EntryPoint = "GetFileSize", SetLastError = true)]
        private static extern uint GetFileSize(uint fileHandle, IntPtr fileSizeHigh);

        [DllImport("kernel32", EntryPoint = "ReadFile", SetLastError = true)]
        private static extern uint ReadFile(uint fileHandle, byte[] buffer, uint bytesToRead, ref uint bytesRead, IntPtr overlapped);

        [DllImport("kernel32", EntryPoint = "CreateFile", SetLastError = true)]
        private static extern uint CreateFile(string fileName, uint desiredAccess, uint shareMode, IntPtr securityAttributes, uint creationDisposition, uint flagsAndAttributes, IntPtr templateFile);

        /// <summary>
        /// The same native CreateFile function, declared to return an IntPtr handle and to take int
        /// share, disposition and flag values.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "CreateFile")]
        private static extern IntPtr CreateFile(string fileName, uint desiredAccess, int shareMode, IntPtr securityAttributes, int creationDisposition, int flagsAndAttributes, IntPtr templateFile);

        [DllImport("kernel32.dll", EntryPoint = "WriteFile", SetLastError = true)]
        private static extern bool WriteFile(uint fileHandle, byte[] buffer, uint bytesToWrite, ref uint bytesWritten, IntPtr overlapped);

        [DllImport("kernel32.dll", EntryPoint = "CloseHandle", SetLastError = true)]
        private static extern bool CloseHandle(uint handle);

        /// <summary>
        /// Fills a caller-supplied buffer with adapter records. pOutBufLen passes in the buffer
        /// size and receives the required size when the buffer is too small.
        /// </summary>
        [DllImport("iphlpapi.dll", EntryPoint = "GetAdaptersInfo", CharSet = CharSet.Ansi)]
        internal static extern int GetAdaptersInfo(IntPtr pAdapterInfo, ref long pOutBufLen);
    }
}
